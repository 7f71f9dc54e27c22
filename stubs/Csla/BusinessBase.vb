' Stand-in for Csla: the editable root or child business object of type T.
Namespace Csla

  ''' <summary>A field that BeginEdit/CancelEdit leave alone.</summary>
  <AttributeUsage(AttributeTargets.Field)> _
  Public NotInheritable Class NotUndoableAttribute
    Inherits Attribute
  End Class

  <Serializable()> _
  Public MustInherit Class BusinessBase(Of T As BusinessBase(Of T))
    Inherits Core.BusinessBase

    ''' <summary>
    ''' Inserts, updates or deletes the object through the data portal as its state calls for, and
    ''' returns it. An object that is not dirty is returned as it is.
    ''' </summary>
    Public Overridable Function Save() As T
      If IsChild Then Throw New NotSupportedException("A child object is saved through its parent.")
      If Not IsValid AndAlso Not IsDeleted Then Throw New Validation.ValidationException(String.Format("{0} is not valid and can not be saved:{1}{2}", Me.GetType().Name, Environment.NewLine, BrokenRulesCollection))
      If Not IsDirty Then Return DirectCast(Me, T)
      Return DirectCast(DataPortal.Update(Me), T)
    End Function

    Public Overridable Function Clone() As T
      Return DirectCast(Core.ObjectCloner.Clone(Me), T)
    End Function

  End Class

End Namespace
