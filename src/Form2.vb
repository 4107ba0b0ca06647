' Takes payment for the fees held in FeeTable and msum, then saves them, previews the receipt or
' backs them out. The operator types the amount paid, and only when it covers the total do the
' change and the three buttons appear. Saving sends the pending zw rows through DataAdapter and
' prints, while cancelling rejects them and steps the setcode usernum counter back by one. Closing
' always empties FeeTable and zeroes msum, so printing must come before Close. PrintPage lays each
' fee row out in three blocks, all shifted by InvoiceReportPosition.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Font
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Public Class Form2
    Inherits System.Windows.Forms.Form

    Dim kai As New OutpatientChargeForm
    Dim view As DataView

#Region " Windows 窗体设计器生成的代码 "

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

#End Region

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        ' msum is the total due; formatting it to two places means the comparisons below use the
        ' rounded figure.
        TextBox1.Text = msum.ToString("0.00")
        TextBox2.Focus()
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads blank or non-numeric text as 0. Example: total 12.50 and paid 20 give
            ' change 7.50, and the paid box becomes 20.00; a short payment keeps focus here with
            ' the buttons still disabled.
            If Val(TextBox2.Text) >= Val(TextBox1.Text) Then
                TextBox3.Text = (Val(TextBox2.Text) - Val(TextBox1.Text)).ToString("0.00")
                TextBox2.Text = Val(TextBox2.Text).ToString("0.00")
                Button1.Enabled = True
                Button2.Enabled = True
                Button3.Enabled = True
                Button1.Focus()
            Else
                TextBox2.Focus()
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ResultSet.Tables("zw").RejectChanges()
        ' Steps the usernum counter in the first setcode row back by one, together with the
        ' rejected zw rows.
        ResultSet.Tables("setcode").Rows(0).Item("usernum") -= 1
        ' Closing then clears FeeTable and zeroes msum; with the rows already rejected, it does not
        ' step the counter back again.
        Me.Close()
        kai.Activate()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        view = New DataView(ResultSet.Tables("zw"), "", "", DataViewRowState.Added)
        ' The command builder derives DataAdapter's insert, update and delete commands from its
        ' select command, so it must exist before Update.
        Dim cb As New SqlClient.SqlCommandBuilder(DataAdapter)
        ' Update sends the pending zw changes; after AcceptChanges none remain, so Form2_Closing
        ' neither rejects them nor decrements usernum.
        DataAdapter.Update(ResultSet, "zw")
        ResultSet.Tables("zw").AcceptChanges()
        ' Mono's preview leaves its own controller on the document, so the printer's is set first.
        PrintDocument1.PrintController = New Printing.StandardPrintController
        ' Printing runs before Close because Closing clears FeeTable and msum, which PrintPage
        ' reads.
        PrintDocument1.Print()
        Me.Close()
    End Sub

    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        ' Holds focus in the paid box while the amount is below the total, as the Enter handler
        ' does.
        If Val(TextBox2.Text) < Val(TextBox1.Text) Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim pp As New PrintPreviewDialog
        ' The preview draws from the same FeeTable and msum but saves nothing, so zw stays pending
        ' until Button1 or Button2.
        pp.Document = PrintDocument1
        pp.Size = New Size(600, 529)
        pp.ShowDialog()
        pp.Dispose()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' The header reads FeeTable row 0, so at least one fee row must exist; adding
        ' InvoiceReportPosition to every position lets the whole receipt be shifted.
        e.Graphics.DrawString(FeeTable.Rows(0).Item("valename"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(287.28) + InvoiceReportPosition.X, Int(102.06) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(FeeTable.Rows(0).Item("usertime"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(412.02) + InvoiceReportPosition.X, Int(102.06) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(FeeTable.Rows(0).Item("SxCode"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(306.18) + InvoiceReportPosition.X, Int(309.96) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(Userdm, New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(438.48) + InvoiceReportPosition.X, Int(309.96) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(Userdm, New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(570.78) + InvoiceReportPosition.X, Int(309.96) + InvoiceReportPosition.Y)

        Dim j As Short

        j = 0
        Dim rowValue As DataRow

        ' j counts rows. The first two blocks step down by Int((40 + j * 10) * 3.78): row 0 at
        ' 151, row 1 at 189. The block at x 682.6 steps by Int(j * 30 * 3.78), so row 1 starts 113
        ' lower, with name and amount 30 below that and time and Userdm at 79.38.
        For Each rowValue In FeeTable.Rows  '先读到dataTable表形成行

            e.Graphics.DrawString(rowValue("zwname"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(287.28) + InvoiceReportPosition.X + 20.0#, Int((40 + j * 10) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(Val(rowValue("money")).ToString("0.00"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(412.02) + InvoiceReportPosition.X, Int((40 + j * 10) * 3.78) + InvoiceReportPosition.Y)

            e.Graphics.DrawString(rowValue("zwname"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 30 + InvoiceReportPosition.X, Int((40 + j * 10) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(Val(rowValue("money")).ToString("0.00"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 30 + InvoiceReportPosition.X + 80, Int((40 + j * 10) * 3.78) + InvoiceReportPosition.Y)

            e.Graphics.DrawString(rowValue("yjksname"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 682.6# + InvoiceReportPosition.X, 18.9# + InvoiceReportPosition.Y + Int((j * 30) * 3.78))
            e.Graphics.DrawString(rowValue("zwname"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 682.6# + InvoiceReportPosition.X + 20.0#, 18.9# + InvoiceReportPosition.Y + Int((j * 30) * 3.78) + 30.0#)
            e.Graphics.DrawString(Val(rowValue("money")).ToString("0.00"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 682.6# + InvoiceReportPosition.X + 20.0# + 70.0#, 18.9# + InvoiceReportPosition.Y + Int((j * 30) * 3.78) + 30.0#)
            e.Graphics.DrawString(rowValue("usertime"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 682.6# + InvoiceReportPosition.X, 79.38# + InvoiceReportPosition.Y + Int((j * 30) * 3.78))
            e.Graphics.DrawString(Userdm, New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 682.6# + InvoiceReportPosition.X + 20.0# + 70.0#, 79.38# + InvoiceReportPosition.Y + Int((j * 30) * 3.78))
            j = j + 1
        Next rowValue

        ' The total is drawn in two columns, and at x 287 as the text GetNumTochina returns for
        ' msum.
        e.Graphics.DrawString(msum.ToString("0.00"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(570.78) + InvoiceReportPosition.X, Int(272.16) + InvoiceReportPosition.Y)
        Dim str As String
        str = GetNumTochina(msum)
        e.Graphics.DrawString(str, New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, Int(287.28) + InvoiceReportPosition.X, Int(272.16) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(msum.ToString("0.00"), New System.Drawing.Font("楷体", 10), System.Drawing.Brushes.Black, 30 + InvoiceReportPosition.X, Int(272.16) + InvoiceReportPosition.Y)

    End Sub

    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on every close, including after Button1 and Button2, so the next charge starts from
        ' an empty table and a zero total.
        FeeTable.Clear()
        msum = 0
        ' Closed unsaved without 取消, by the window's close box: the rows and the number go back as
        ' 取消 does.
        If ResultSet.Tables("zw").GetChanges() IsNot Nothing Then
            ResultSet.Tables("zw").RejectChanges()
            ResultSet.Tables("setcode").Rows(0).Item("usernum") -= 1
        End If
    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
