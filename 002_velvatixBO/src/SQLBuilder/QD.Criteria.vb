Imports Csla

Namespace SQLBuilder

   Partial Public Class QD

#Region " Criteria "
      ''' <summary>
      ''' Holds the query code that QD passes to the data portal to create, fetch or delete a single
      ''' query.
      ''' </summary>
      <Serializable()> Private Class Criteria
         Public QdId As String
         Public Sub New(ByVal qdId As String)
            Me.QdId = qdId
         End Sub
      End Class


#End Region

   End Class

End Namespace
