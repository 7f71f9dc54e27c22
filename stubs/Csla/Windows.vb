' Stand-in for Csla: Csla.Windows.BindingSourceRefresh, the designer component.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Csla.Windows

  ''' <summary>
  ''' After a bound control writes its value into the business object, reads the value back, so
  ''' the control shows what the object made of it.
  ''' </summary>
  <ProvideProperty("ReadValuesOnChange", GetType(BindingSource))> _
  Public Class BindingSourceRefresh
    Inherits Component
    Implements IExtenderProvider

    Private ReadOnly _sources As New Dictionary(Of BindingSource, Boolean)

    Public Sub New(ByVal container As IContainer)
      container.Add(Me)
    End Sub

    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
      Return TypeOf extendee Is BindingSource
    End Function

    Public Function GetReadValuesOnChange(ByVal source As BindingSource) As Boolean
      Dim value As Boolean
      Return _sources.TryGetValue(source, value) AndAlso value
    End Function

    Public Sub SetReadValuesOnChange(ByVal source As BindingSource, ByVal value As Boolean)
      If Not _sources.ContainsKey(source) Then AddHandler source.BindingComplete, AddressOf Source_BindingComplete
      _sources(source) = value
    End Sub

    Private Sub Source_BindingComplete(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
      If Not GetReadValuesOnChange(DirectCast(sender, BindingSource)) Then Return
      If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso e.BindingCompleteState = BindingCompleteState.Success Then
        e.Binding.ReadValue()
      End If
    End Sub

  End Class

End Namespace
