''' <summary>
''' The cashier's work: charge, payment and invoice, refund, reprint, against the SQL Server
''' stand-in and the PDF printer.
''' </summary>
Public Class ChargingTests
    Inherits AppTest

    ''' <summary>
    ''' Expected number of today's first invoice: the date as yyMMdd, then "01", then "001", so on a
    ''' day written 261201 it reads 26120101001.
    ''' </summary>
    Private ReadOnly number As String = Today.ToString("yyMMdd") & "01" & "001"

    ''' <summary>
    ''' Patient 病人甲 with 李丽 (儿科): 血常规 12.50 and 西药费 30.00.
    ''' </summary>
    Private Function ChargeTwoItems() As OutpatientChargeForm
        Dim charge As New OutpatientChargeForm
        charge.Show()
        Type(charge.TextBox1, "病人甲")
        Type(charge.TextBox2, "李丽")
        ' Each code goes into TextBox4 and its amount into TextBox5; 12.50 + 30.00 makes 42.50,
        ' which the payment tests build on.
        Type(charge.TextBox4, "XCG1")
        Type(charge.TextBox5, "12.5")
        Type(charge.TextBox4, "XYF")
        Type(charge.TextBox5, "30")
        Return charge
    End Function

    ''' <summary>
    ''' Lets the preview draw its page, then closes it.
    ''' </summary>
    Private Shared Sub ClosePreview(ByVal preview As PrintPreviewDialog)
        ' Twenty rounds of pumped messages with 20 ms pauses give the preview about 400 ms to draw
        ' its page before Close.
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
        preview.Close()
    End Sub

    ''' <summary>
    ''' The day's counter of this kind was saved: first number of today.
    ''' </summary>
    Private Sub AssertCountedToday(ByVal kind As String)
        ' The counter row of the given kind is read back from the server; usernum 1 with zwdate
        ' today means exactly one number of that kind was issued today and stored.
        Dim counter As DataRow = Query("select * from setcode where codelb=@p0", kind).Rows(0)
        Assert.Equal({1, Today}, New Object() {counter("usernum"), counter("zwdate")})
    End Sub

    ''' <summary>
    ''' An empty patient name is refused first; then a two-match doctor code opens a pick list, a
    ''' full name fills the department directly, and three items lock the amount box.
    ''' </summary>
    <Fact>
    Public Sub Charge_BuildsOneInvoiceOfAtMostThreeItems()
        Dim charge As New OutpatientChargeForm
        charge.Show()
        Type(charge.TextBox1, "")
        Assert.Contains("病人姓名不能为空", Messages.Single())
        Type(charge.TextBox1, "病人甲")
        Type(charge.TextBox2, "ZM")
        Assert.True(charge.ListBox2.Visible)
        Assert.Equal(2, charge.ListBox2.Items.Count)
        ' The second of the two ZM matches is chosen; Enter copies its name and department into
        ' TextBox2 and TextBox3.
        charge.ListBox2.SelectedIndex = 1
        Key(charge.ListBox2, Keys.Enter)
        Assert.Equal({"张华", "外科"}, {charge.TextBox2.Text, charge.TextBox3.Text})
        Type(charge.TextBox2, "李丽")
        Assert.Equal("儿科", charge.TextBox3.Text)
        For Each item As String() In {New String() {"XCG1", "12.5"}, New String() {"XBTS", "30"}, New String() {"XYF", "7.25"}}
            Type(charge.TextBox4, item(0))
            Type(charge.TextBox5, item(1))
        Next
        ' All three fee rows carry the same invoice number, in the order the items were typed.
        Assert.Equal({number, number, number}, FeeTable.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("sxcode"))))
        Assert.Equal({"血常规", "胸部透视", "西药费"}, FeeTable.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("zwname"))))
        ' 12.50 + 30.00 + 7.25 = 49.75 is the running total kept in msum.
        Assert.Equal(49.75D, msum)
        ' With three items the amount box is disabled, so no fourth item can be entered on this
        ' invoice.
        Assert.False(charge.TextBox5.Enabled)
        ' The in-memory zw table holds the same three rows with doctor id 3 and fee ids 1, 3 and 4
        ' for XCG1, XBTS and XYF.
        Dim rows As DataRow() = ResultSet.Tables("zw").Select("SxCode='" & number & "'")
        Assert.Equal({3, 3, 3}, rows.Select(Function(r) CInt(r("DctID"))))
        Assert.Equal({1, 3, 4}, rows.Select(Function(r) CInt(r("MzFeeID"))))
    End Sub

    ''' <summary>
    ''' A list opened again, after a one-match lookup has emptied its view, picks its first row on
    ''' Enter, as the cashier sees it highlighted.
    ''' </summary>
    <Fact>
    Public Sub Charge_ListOpenedAfterAnotherLookupPicksItsFirstRow()
        Dim charge As New OutpatientChargeForm
        charge.Show()
        Type(charge.TextBox1, "病人甲")
        ' ZM opens the list with two matches, ll matches one doctor and fills the fields directly,
        ' then ZM opens the list again; Enter without choosing must take the first match.
        For Each doctor As String In {"ZM", "ll", "ZM"}
            Type(charge.TextBox2, doctor)
        Next
        Key(charge.ListBox2, Keys.Enter)
        Assert.Equal({"张明", "内科"}, {charge.TextBox2.Text, charge.TextBox3.Text})
        ' The fee lookup repeats the same sequence: two-match XCG, one-match XYF, then XCG again.
        For Each fee As String In {"XCG", "XYF", "XCG"}
            Type(charge.TextBox4, fee)
        Next
        Key(charge.ListBox4, Keys.Enter)
        Assert.Equal("血常规", charge.TextBox4.Text)
    End Sub

    ''' <summary>
    ''' With 尿常规 8.80 the total is 51.30, which a Single cannot hold exactly.
    ''' </summary>
    <Fact>
    Public Sub Payment_RefusesTooLittleThenSavesAndPrintsTheInvoice()
        Dim charge As OutpatientChargeForm = ChargeTwoItems()
        ' A third item of 8.80 makes the total 12.50 + 30.00 + 8.80 = 51.30.
        Type(charge.TextBox4, "XCG2")
        Type(charge.TextBox5, "8.8")
        Dim refused As Boolean
        ' The handler is registered before Button2 opens the payment window, so it runs against
        ' that window.
        WhenShown(Of Form2)(Sub(payment)
                                Assert.Equal("51.30", payment.TextBox1.Text)
                                ' Paying 50 against 51.30 leaves Button1 disabled; the flag is
                                ' captured here and asserted after the window has gone.
                                Type(payment.TextBox2, "50")
                                refused = Not payment.Button1.Enabled
                                ' 60 − 51.30 gives 8.70 change.
                                Type(payment.TextBox2, "60")
                                Assert.Equal("8.70", payment.TextBox3.Text)
                                ' Button3 prints first, through a preview that ClosePreview shuts;
                                ' Button1 then saves.
                                WhenShown(Of PrintPreviewDialog)(AddressOf ClosePreview)
                                payment.Button3.PerformClick()
                                payment.Button1.PerformClick()
                            End Sub)
        charge.Button2.PerformClick()
        charge.Close()
        Assert.True(refused)
        ' Ordered by amount, the 8.80 row comes first among 8.80, 12.50 and 30.00.
        Dim saved As DataTable = Query("select * from CRFee order by FeePelf")
        Assert.Equal(3, saved.Rows.Count)
        ' Expected values pair with the column names by position: invoice number, patient, doctor
        ' 3, department 3, fee id 2 for XCG2, 8.80, yjksID 1, user 1, and both flags false.
        Assert.Equal(New Object() {number, "病人甲", 3, 3, 2, 8.8D, 1, 1, False, False}, New String() {"SxCode", "ValeName", "DctID", "MzksID", "MzFeeID", "FeePelf", "yjksID", "UserID", "IsJz", "IsBack"}.Select(Function(c) saved.Rows(0)(c)))
        AssertCountedToday("mzZy")
        ' The printed page lists the three items, the total in figures and the total in capitals.
        AssertPrinted("病人甲", "血常规", "尿常规", "西药费", "51.30", "伍拾壹元叁角零分")
    End Sub

    <Fact>
    Public Sub Payment_CancelKeepsTheServerAndStepsTheCounterBack()
        Dim charge As OutpatientChargeForm = ChargeTwoItems()
        WhenShown(Of Form2)(Sub(payment)
                                Type(payment.TextBox2, "50")
                                ' Button2 of the payment window cancels; the counter in the
                                ' in-memory setcode table goes back to 0, so the number is not
                                ' used up.
                                payment.Button2.PerformClick()
                            End Sub)
        charge.Button2.PerformClick()
        Assert.Equal(0, ResultSet.Tables("setcode").Rows(0)("usernum"))
        charge.Close()
        ' The window's close box, before any payment, drops the invoice the same way.
        charge = ChargeTwoItems()
        WhenShown(Of Form2)(Sub(payment) payment.Close())
        charge.Button2.PerformClick()
        Assert.Equal(0, ResultSet.Tables("setcode").Rows(0)("usernum"))
        charge.Close()
        ' Neither cancelled invoice reached the server's CRFee table.
        Assert.Equal(0, Query("select * from CRFee").Rows.Count)
    End Sub

    <Fact>
    Public Sub Refund_WritesTheRefundRowsAndPrintsTheReceipt()
        ' Invoice stores an invoice for user 1 with two rows, 12.50 and 30.00, totalling 42.50.
        Invoice("261201010001", 1, 12.5D, 30D)
        Dim refund As New RefundForm
        refund.Show()
        ' An unknown number is refused with a message.
        Type(refund.TextBox1, "261201010009")
        Assert.Contains("无此发票", Messages.Single())
        Type(refund.TextBox1, "261201010001")
        Assert.Equal({"病人乙", "内科", (42.5D).ToString("c")}, {refund.TextBox2.Text, refund.TextBox3.Text, refund.TextBox4.Text})
        ' The first row is edited in the in-memory CRFeeT table, marking it returned at 20.00,
        ' more than its 12.50.
        Dim first As DataRow = ResultSet.Tables("CRFeeT").Select("SxCode='261201010001' and MzFeeID=1")(0)
        first("IsBack") = True
        first("FeePelf") = 20D
        ' Enter looks the invoice up again before the refund is tried.
        Key(refund.TextBox1, Keys.Enter)
        refund.Button3.PerformClick()
        ' The refund is refused because 20.00 exceeds the row's 12.50, and the row is back to
        ' IsBack False and 12.50.
        Assert.Contains("退款金额大于预先输入金额", Messages(1))
        Assert.Equal({False, 12.5D}, New Object() {first("IsBack"), first("FeePelf")})

        ' A partial refund of 12.30 on the first row stays within its 12.50.
        first("IsBack") = True
        first("FeePelf") = 12.3D
        ' The number box changes without Enter, so the refund still applies to the invoice already
        ' looked up.
        refund.TextBox1.Text = "261201010009"
        WhenShown(Of PrintPreviewDialog)(AddressOf ClosePreview)
        refund.Button4.PerformClick()
        refund.Button3.PerformClick()
        ' No new message appears: the refund goes through.
        Assert.Equal(2, Messages.Count)
        ' Refund rows are written under the number prefixed with T, holding 12.30 and 30.00, and
        ' both original rows are marked returned.
        Assert.Equal({12.3D, 30D}, Query("select FeePelf from CRFee where SxCode='T261201010001' order by FeePelf").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))))
        Assert.Equal({True, True}, Query("select IsBack from CRFee where SxCode='261201010001'").Rows.Cast(Of DataRow).Select(Function(r) CBool(r(0))))
        ' The mzZt counter records today's first number.
        AssertCountedToday("mzZt")
        ' 12.30 + 30.00 = 42.30, printed in figures and in capitals.
        AssertPrinted("T261201010001", "12.30", "30.00", "42.30", GetNumTochina(42.3))

        ' An invoice of five rows, as another station may have written it.
        Invoice("261201010002", 1, 1D, 2D, 3D)
        ' The lookup sums every row of the number across both writes: 1 + 2 + 3 + 4 + 5 = 15.
        Invoice("261201010002", 1, 4D, 5D)
        refund = New RefundForm
        refund.Show()
        Type(refund.TextBox1, "261201010002")
        Assert.Equal((15D).ToString("c"), refund.TextBox4.Text)
    End Sub

    <Fact>
    Public Sub Reprint_FindsOnlyTheCashiersInvoiceAndPrintsIt()
        Invoice("261201010001", 1, 12.5D, 30D)
        ' This second invoice belongs to user 2, so it must not be found for the current cashier.
        Invoice("261201020001", 2, 8D)
        Dim reprint As New ErrorInvoicePrintForm
        reprint.Show()
        ' User 2's invoice and the unknown number each give the no-invoice message, while the
        ' cashier's own invoice between them gives none: two messages in all.
        Type(reprint.TextBox1, "261201020001")
        Type(reprint.TextBox1, "261201010001")
        Type(reprint.TextBox1, "261201010009")
        Assert.Equal(2, Messages.Where(Function(m) m.Contains("没有此发票")).Count())
        ' After the last, failed lookup both Button1 and Button4 are off.
        Assert.False(reprint.Button1.Enabled Or reprint.Button4.Enabled)
        Type(reprint.TextBox1, "261201010001")
        Assert.Equal({"病人乙", "内科", (42.5D).ToString("c")}, {reprint.TextBox2.Text, reprint.TextBox3.Text, reprint.TextBox4.Text})
        ' Edited after the lookup, the box no longer decides which invoice is printed.
        reprint.TextBox1.Text = "261201020001"
        WhenShown(Of PrintPreviewDialog)(AddressOf ClosePreview)
        ' Button1 prints through the preview; Button4 then hides the window.
        reprint.Button1.PerformClick()
        reprint.Button4.PerformClick()
        Assert.False(reprint.Visible)
        ' The page shows the invoice looked up, not the one now in the box.
        AssertPrinted("病人乙", "血常规", "西药费", "42.50", GetNumTochina(42.5))
    End Sub

End Class
