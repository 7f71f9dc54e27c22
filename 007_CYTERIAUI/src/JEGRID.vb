Imports psmBO
Imports CYTERIA.BO.LA
Imports UIParts


Imports velvatix.Helper






''' <summary>
''' Mini grid for entering JEs
''' . When created and we need to display T1 to T9 decoration shoult be edited for each line since
''' can be different according to GLAccount
''' </summary>
Public Class JEGRID
#Region "Factory"


    ''' <summary>
    ''' Obtient une grille de saisie pour un jeu de JE
    ''' </summary>
    Public Shared Function ShowJournalLinesGrid(ByRef _J As J) As JLine

        ' A missing entry or line list gives Nothing, the same result the caller gets on cancel.
        If _J Is Nothing OrElse _J.Lines Is Nothing Then
            Return Nothing
        End If
        


        Using frm As New JEGRID

            'Store the reference to the lines and journaltype info
            frm._lines = _J.Lines()
            frm._JDInfo = _J.JrnalTypeInfo()

            ' The lines are bound before RetrieveStructure, which builds the grid columns from
            ' this data source.
            frm.LinesBindingSource.DataSource = frm._lines

            'Load the gridex structure
            frm.GridEX1.RetrieveStructure()
            ' The column toggles below run after this general decoration, so their visibility
            ' settings come last.
            GridExDecor.Decor_JEGRID(frm.GridEX1)
            'Decorate also textboxes
            frm.DecorateTextBoxes()
            ' Only the line current when the dialog opens drives which analysis columns show;
            ' nothing else here calls this.
            frm.DecorateTBoxes()

            'Show and exit
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' This value is read before Using disposes the form; it is set only when OK was
                ' taken with a current line.
                Return frm.returnLine
            Else
                Return Nothing
            End If

        End Using

    End Function


#End Region

    Dim _lines As JLines = Nothing
    Dim _JDInfo As JDInfo = Nothing
    Public returnLine As JLine = Nothing

    ''' <summary>
    ''' According to some options, make visible some textboxes
    ''' Should be called once lines are created and show them.
    ''' </summary>
    Private Sub DecorateTextBoxes()


        ' Without journal type info, the asset, conversion and due-date columns keep whatever the
        ' decoration gave them.
        If _JDInfo Is Nothing Then
 
        Else
            'AssetCode, AssetSub, AssetInd
            Dim bb = _JDInfo.AssetEntry
            GridExDecor.OnOffColumn(Me.GridEX1, "AssetCode", bb)
            GridExDecor.OnOffColumn(Me.GridEX1, "AssetSub", bb)
            GridExDecor.OnOffColumn(Me.GridEX1, "AssetInd", bb)


            'ConvCode, OtherAmt, ConvRate
            bb = _JDInfo.Conversion
            GridExDecor.OnOffColumn(Me.GridEX1, "ConvCode", bb)
            GridExDecor.OnOffColumn(Me.GridEX1, "OtherAmt", bb)
            GridExDecor.OnOffColumn(Me.GridEX1, "ConvRate", bb)

            'Show/hide due date depending if we can manage it for this journal
            bb = _JDInfo.DueDateEntry
            GridExDecor.OnOffColumn(Me.GridEX1, "DueDate", bb)

        End If

    End Sub
    ''' <summary>
    ''' According to chosen account decorate according to specs (for current line)
    ''' </summary>
    ''' <remarks>If account changed, each T&lt;N&gt; gets hidden or editable. If some decoration is required the user has to
    ''' perform the required input (or abort)
    ''' </remarks>
    Private Sub DecorateTBoxes()


        Dim bb As Boolean
        ' Current is Nothing when the list is empty.
        Dim currLine As JLine = LinesBindingSource.Current

        If currLine Is Nothing Then
            Exit Sub
        End If

        ' Each flag T0 to T9 switches the matching AnalT0 to AnalT9 column.
        bb = currLine.NeedT("T0")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT0", bb)


        bb = currLine.NeedT("T1")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT1", bb)

        bb = currLine.NeedT("T2")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT2", bb)

        bb = currLine.NeedT("T3")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT3", bb)

        bb = currLine.NeedT("T4")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT4", bb)

        bb = currLine.NeedT("T5")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT5", bb)

        bb = currLine.NeedT("T6")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT6", bb)

        bb = currLine.NeedT("T7")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT7", bb)

        bb = currLine.NeedT("T8")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT8", bb)

        bb = currLine.NeedT("T9")
        GridExDecor.OnOffColumn(Me.GridEX1, "AnalT9", bb)


    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' With no current row, OK does nothing and the dialog stays open.
        If Not LinesBindingSource.Current Is Nothing Then
            returnLine = LinesBindingSource.Current
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub GridEX1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX1.MouseDoubleClick
        ' A double-click picks the current row the same way OK does; the arguments are unused.
        btnOK_Click(Nothing, Nothing)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing a modal dialog this way gives a non-OK result, so the caller returns Nothing.
        Me.Close()
    End Sub


    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            Case "cmnSaveLayout"
                ' The "JEGRID" key must match the one used on load and reset.
                CmsGridEx1.SaveLayoutToFile("JEGRID")
            Case "cmnResetLayout"
                cmsGridEx.ResetLayout("JEGRID")
        End Select
    End Sub

    Private Sub JEGRID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            CmsGridEx1.LoadLayout("JEGRID")
        Catch ex As Exception
        End Try
        velvatix.UI.Localization.Localize(Me)

    End Sub
End Class
