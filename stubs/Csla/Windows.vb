' Stand-in for Csla: Csla.Windows.BindingSourceRefresh, the designer component.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Csla.Windows

  ''' <summary>
  ''' After a bound control writes its value into the business object, reads the value back, so
  ''' the control shows what the object made of it.
  ''' </summary>
  Public Class BindingSourceRefresh
    Inherits Component

    Private ReadOnly _sources As New Dictionary(Of BindingSource, Boolean)

    Public Sub New(ByVal container As IContainer)
      container.Add(Me)
    End Sub

    Public Sub SetReadValuesOnChange(ByVal source As BindingSource, ByVal value As Boolean)
      If Not _sources.ContainsKey(source) Then AddHandler source.BindingComplete, AddressOf Source_BindingComplete
      _sources(source) = value
    End Sub

    Private Sub Source_BindingComplete(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
      If Not _sources(DirectCast(sender, BindingSource)) Then Return
      If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso e.BindingCompleteState = BindingCompleteState.Success Then
        e.Binding.ReadValue()
      End If
    End Sub

  End Class

End Namespace
