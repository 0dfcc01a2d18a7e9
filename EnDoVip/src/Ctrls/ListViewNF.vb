Namespace Ctrls
    ''' <summary>
    ''' A double-buffered ListView, so that rows added one by one do not flicker.
    ''' </summary>
    Public Class ListViewNF
        Inherits ListView
        ''' <summary>Raised when a row's cell is clicked: the row's index and the cell's text.</summary>
        Public Event ItemSelect(ByVal id As Integer, ByVal str As String)
        Dim Cells() As String = {}

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
            DoubleBuffered = True
        End Sub

        ''' <summary>
        ''' Setting it adds one row with these cells; an empty array adds none.
        ''' </summary>
        Public Property WiList() As String()
            Get
                Return Cells
            End Get
            Set(ByVal value As String())
                Cells = value
                If value.Length > 0 Then Items.Add(New ListViewItem(value))
            End Set
        End Property

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim Hit As ListViewHitTestInfo = HitTest(e.Location)
            If Hit.SubItem IsNot Nothing Then RaiseEvent ItemSelect(Hit.Item.Index, Hit.SubItem.Text)
        End Sub

        ''' <summary>
        ''' Asks where to save, proposing name &amp; ".csv", and writes the column headers and every
        ''' row, comma-separated, in UTF-8 with its byte order mark, which keeps the Chinese text.
        ''' </summary>
        Public Sub SaveToCsv(ByVal name As String)
            Using Dialog As New SaveFileDialog
                Dialog.FileName = name & ".csv"
                Dialog.Filter = "CSV|*.csv"
                If Dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                Dim Lines As New List(Of String)
                Lines.Add(Join(Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray(), ","))
                For Each Row As ListViewItem In Items
                    Lines.Add(Join(Row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text).ToArray(), ","))
                Next
                IO.File.WriteAllLines(Dialog.FileName, Lines, System.Text.Encoding.UTF8)
            End Using
        End Sub
    End Class
End Namespace
