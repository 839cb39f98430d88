' Supplies a DataGrid text column whose cell text is drawn and edited with a chosen horizontal
' alignment. DataAlignment stores that alignment and converts it into the StringFormat used by
' Paint, while Edit applies the same value to the editing TextBox, so displayed and edited text
' line up.
Namespace UserDBGrid

'Custom datagridcolumns
    Public Class HeaderAndDataAlignColumn
    Inherits DataGridTextBoxColumn

        ''' <summary>
        ''' Left matches the StringFormat's default Near alignment, so a column whose DataAlignment
        ''' is never set still draws and edits consistently.
        ''' </summary>
        Dim mTxtAlign As HorizontalAlignment = HorizontalAlignment.Left
        Dim mDrawTxt As New StringFormat


        'Align the editting control
        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
            MyBase.TextBox.TextAlign = mTxtAlign
        End Sub

        'Obligatoire car en Readonly !!
        Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean
            ' A failed base commit is turned into True, so the grid always treats the edit as
            ' committed.
            Dim CommitResult As Boolean = MyBase.Commit(dataSource, rowNum)
            If Not (CommitResult) Then
                CommitResult = True
            End If
            Return CommitResult
        End Function

        'Process Paint event
        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

            'Draw Background
            g.FillRectangle(backBrush, bounds)
            'Get the data that will be displayed
            Dim str As String = Me.GetColumnValueAtRow(source, rowNum).ToString

            'Finally, process the text drawing ourselves 
            Dim rec As Rectangle = bounds
            ' Shrinks the text area by one pixel at the top and bottom; for example, a
            ' 20-pixel-high cell draws its text in 18 pixels starting one pixel lower.
            rec.Inflate(0, -1)
            ' Uses the editing TextBox's font so the painted text matches what appears while
            ' editing.
            g.DrawString(str, MyBase.TextBox.Font, foreBrush, rec, mDrawTxt)

        End Sub

        'Alignment of the cell text
        Public Property DataAlignment() As HorizontalAlignment
            Get
                Return mTxtAlign
            End Get
            Set(ByVal Value As HorizontalAlignment)
                mTxtAlign = Value
                If mTxtAlign = HorizontalAlignment.Center Then
                    mDrawTxt.Alignment = StringAlignment.Center
                ElseIf mTxtAlign = HorizontalAlignment.Right Then
                    mDrawTxt.Alignment = StringAlignment.Far
                Else
                    mDrawTxt.Alignment = StringAlignment.Near
                End If
            End Set
        End Property

    End Class

End Namespace
