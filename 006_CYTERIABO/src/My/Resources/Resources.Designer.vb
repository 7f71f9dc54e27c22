Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CYTERIA.BO.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property InitiateBE() As String
            Get
                Return ResourceManager.GetString("InitiateBE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReferenceCheck() As String
            Get
                Return ResourceManager.GetString("ReferenceCheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMABC() As String
            Get
                Return ResourceManager.GetString("SCHEMABC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMABDIC() As String
            Get
                Return ResourceManager.GetString("SCHEMABDIC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMABS() As String
            Get
                Return ResourceManager.GetString("SCHEMABS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMACD() As String
            Get
                Return ResourceManager.GetString("SCHEMACD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMACL() As String
            Get
                Return ResourceManager.GetString("SCHEMACL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMACO() As String
            Get
                Return ResourceManager.GetString("SCHEMACO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAGP() As String
            Get
                Return ResourceManager.GetString("SCHEMAGP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAID() As String
            Get
                Return ResourceManager.GetString("SCHEMAID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAJD() As String
            Get
                Return ResourceManager.GetString("SCHEMAJD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAJP() As String
            Get
                Return ResourceManager.GetString("SCHEMAJP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAJS() As String
            Get
                Return ResourceManager.GetString("SCHEMAJS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMALD() As String
            Get
                Return ResourceManager.GetString("SCHEMALD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMALO() As String
            Get
                Return ResourceManager.GetString("SCHEMALO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAMD() As String
            Get
                Return ResourceManager.GetString("SCHEMAMD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAMSG() As String
            Get
                Return ResourceManager.GetString("SCHEMAMSG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAMV() As String
            Get
                Return ResourceManager.GetString("SCHEMAMV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMAPDX() As String
            Get
                Return ResourceManager.GetString("SCHEMAPDX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMASC() As String
            Get
                Return ResourceManager.GetString("SCHEMASC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMASQ() As String
            Get
                Return ResourceManager.GetString("SCHEMASQ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMASY() As String
            Get
                Return ResourceManager.GetString("SCHEMASY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SCHEMATA() As String
            Get
                Return ResourceManager.GetString("SCHEMATA", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
