' Records outpatient charges. For a patient, the form finds a doctor and a fee item by exact name,
' code prefix or HelpFail prefix. On Enter in the amount box it adds a charge row to the shared
' "zw" table and a display row to FeeTable, which DataGrid1 shows. Load fills the "zw", "dct" and
' "Fee" tables of ResultSet and builds FeeTable's columns, and djhcode reads the 'mzZy' row of
' setcode to form the invoice number djh. The search views view and view2 narrow while typing,
' while vw and vw2 end filtered to the chosen doctor and fee item, whose row 0 feeds each new
' charge; jsq counts entries under one djh until Button2 resets it, and Closing writes the setcode
' counter back and clears the tables.
Option Strict Off
Option Explicit On 

Public Class OutpatientChargeForm

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Invoice number shared by every charge entered between resets; djhcode builds it at load and
    ''' TextBox5_KeyDown rebuilds it on the first entry of each group.
    ''' </summary>
    Private djh As String
    Private ada As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Kept as a field because Closing builds an SqlCommandBuilder on it to write the changed
    ''' setcode row back.
    ''' </summary>
    Private ada3 As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' view and view2 are the search views over "dct" and "Fee"; their filters change with each
    ''' lookup, and ListBox2 and ListBox4 may be bound to them directly.
    ''' </summary>
    Private view As DataView
    Private view2 As DataView
    ''' <summary>
    ''' vw and vw2 are filtered to the one selected doctor and fee item; TextBox5_KeyDown reads row
    ''' 0 of each when it builds a charge.
    ''' </summary>
    Private vw As DataView
    Private vw2 As DataView

#Region "  生成发票号  "
    ''' <summary>
    ''' Reads the setcode row whose codelb is 'mzZy' and builds djh from the last two digits of the
    ''' year (Mid from position 3 of a four-digit year), the two-digit month and day, Userdm, and
    ''' usernum padded to three digits, so usernum 7 gives "007". The stored counter is used as is;
    ''' the increment happens on the first entry in TextBox5_KeyDown.
    ''' </summary>
    Public Sub djhcode()
        CheckConnection()
        ada3 = New SqlClient.SqlDataAdapter("select * from setcode where codelb='mzZy'", AppConn)
        ada3.Fill(ResultSet, "setcode")
        AppConn.Close()
        Dim lsh As Short
        lsh = ResultSet.Tables("setcode").Rows(0).Item("usernum")
        djh = Mid(Year(Today), 3) & Month(Today).ToString("00") & DateAndTime.Day(Today).ToString("00") & Userdm & lsh.ToString("000")
    End Sub
    ''' <summary>
    ''' Binds the full doctor list to ListBox1 and the full fee list to ListBox3, which appear when
    ''' Enter is pressed on an empty search box; their ValueMember ids drive the filters in their
    ''' KeyDown handlers.
    ''' </summary>
    Public Sub bdlist()
        ListBox1.DataSource = ResultSet.Tables("dct")
        ListBox1.DisplayMember = "Name"
        ListBox1.ValueMember = "DctID"
        ListBox3.DataSource = ResultSet.Tables("fee")
        ListBox3.DisplayMember = "Name"
        ListBox3.ValueMember = "MzFeeID"
    End Sub
#End Region
    ''' <summary>
    ''' Number of charges entered under the current djh; 0 means the next entry starts a new invoice
    ''' number, and at 3 the amount box is disabled.
    ''' </summary>
    Dim jsq As Short = 0

#Region "  发票浏览表格式定义  "
    ''' <summary>
    ''' Binds FeeTable to DataGrid1 and adds a column style for each of its six columns. A DataGrid
    ''' applies the style only when its MappingName matches the bound table's TableName, here
    ''' "CCRFee".
    ''' </summary>
    Public Sub BindFeeGrid()
        DataGrid1.DataSource = FeeTable
        Dim tablestyle As New DataGridTableStyle
        tablestyle.MappingName = "CCRFee"

        'sxcode   Valename
        Dim dcSxcode As New DataGridTextBoxColumn
        dcSxcode.MappingName = "sxcode"
        dcSxcode.HeaderText = "发票代号"
        dcSxcode.Width = 100

        Dim DCName As New DataGridTextBoxColumn
        DCName.MappingName = "valename"
        DCName.HeaderText = "病人姓名"

        Dim dcZwname As New DataGridTextBoxColumn
        dcZwname.MappingName = "zwname"
        dcZwname.HeaderText = "费用名称"

        Dim dcMoney As New DataGridTextBoxColumn
        dcMoney.MappingName = "money"
        dcMoney.HeaderText = "费用金额"
        ' "C" shows the amount in the current culture's currency format.
        dcMoney.Format = "C"

        Dim yjksname As New DataGridTextBoxColumn
        yjksname.MappingName = "yjksName"
        yjksname.HeaderText = "医技科室名称"

        Dim czsj As New DataGridTextBoxColumn
        czsj.MappingName = "usertime"
        czsj.HeaderText = "操作时间"
        czsj.Width = 100

        tablestyle.GridColumnStyles.Add(dcSxcode)
        tablestyle.GridColumnStyles.Add(DCName)
        tablestyle.GridColumnStyles.Add(dcZwname)
        tablestyle.GridColumnStyles.Add(dcMoney)
        tablestyle.GridColumnStyles.Add(yjksname)
        tablestyle.GridColumnStyles.Add(czsj)
        'add to the DataGrid
        DataGrid1.TableStyles.Add(tablestyle)
    End Sub
#End Region

#Region "  窗口加载（lOAD）  "
    ''' <summary>
    ''' Fills three tables on the shared AppConn, then builds the four views over them; the views
    ''' must exist before any lookup handler runs. jsq and msum start at zero, so the first Enter in
    ''' the amount box takes a new invoice number.
    ''' </summary>
    Private Sub OutpatientChargeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Focus()
        msum = 0
        jsq = 0
        CheckConnection()
        DataAdapter = New SqlClient.SqlDataAdapter("select * from CRFee", AppConn)
        DataAdapter.Fill(ResultSet, "zw")


        ' Only doctors with isworking=1 are loaded, each joined to P_Mzks so mzksname is available
        ' for TextBox3.
        ada = New SqlClient.SqlDataAdapter("select * from P_Doctor inner join P_Mzks on P_Doctor.MzksID=P_Mzks.MzksID where p_doctor.isworking=1", AppConn)
        ada.Fill(ResultSet, "dct")

        Dim ada2 As SqlClient.SqlDataAdapter
        ' Each fee code is joined to P_yjks so yjksID and yjksName are available for the charge
        ' row and the grid row.
        ada2 = New SqlClient.SqlDataAdapter("select * from P_FeeCodeCR inner join P_yjks on p_feecodecr.yjksid=p_yjks.yjksid", AppConn)
        ada2.Fill(ResultSet, "Fee")
        AppConn.Close()

        view = New DataView(ResultSet.Tables("dct"))
        view2 = New DataView(ResultSet.Tables("Fee"))

        vw = New DataView(ResultSet.Tables("dct"))
        vw2 = New DataView(ResultSet.Tables("Fee"))

        msum = 0

        '创建数据列
        ' FeeTable columns are added on every load. The Closing handler clears them so the
        ' next load does not fail on duplicate column names.
        FeeTable.Columns.Add("sxcode", System.Type.GetType("System.String"))
        FeeTable.Columns.Add("valename", System.Type.GetType("System.String"))
        FeeTable.Columns.Add("zwname", System.Type.GetType("System.String"))
        FeeTable.Columns.Add("money", System.Type.GetType("System.Decimal"))
        FeeTable.Columns.Add("yjksname", System.Type.GetType("System.String"))
        FeeTable.Columns.Add("usertime", System.Type.GetType("System.String"))

        ' Must follow the column creation above, so that the grid column styles map to existing
        ' columns.
        BindFeeGrid()

        ' On a newly built form ListBox1 is still unbound, so this binds the lists and reads the
        ' counter once.
        If ListBox1.Items.Count = 0 Then
            bdlist()
            djhcode()
        End If

        Me.ActiveControl = TextBox1
        Me.Activate()
    End Sub
#End Region

    ''' <summary>
    ''' Finds a doctor from TextBox2 on Enter in three tiers: exact Name, then Code prefix, then
    ''' HelpFail prefix. A single match fills the name and department, copies the filter to vw and
    ''' moves to the fee box. Several matches show ListBox2 with the first row selected, and no
    ''' match clears the box. An empty box opens the full ListBox1 instead. Any exception shows a
    ''' generic message and leaves the fields as they were.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Try

            If e.KeyCode = Keys.Enter Then
                view.Table = ResultSet.Tables("dct")
                If Trim(TextBox2.Text) = "" Then
                    ListBox1.Visible = True
                    ListBox1.Focus()
                Else
                    ' An exact match wins even when several rows share the name; row 0 is taken,
                    ' and vw gets the same filter, so the charge uses that same row.
                    view.RowFilter = "Name= '" & Trim(TextBox2.Text) & "'"

                    If view.Count <> 0 Then
                        TextBox2.Text = view.Item(0).Item("Name")
                        vw.RowFilter = view.RowFilter
                        TextBox3.Text = view.Item(0).Item("mzksname")
                        TextBox4.Focus()
                        Exit Sub
                    End If

                    '若是无法查询到此商品名称则根据就格代码搜索

                    view.Table = ResultSet.Tables("dct")
                    view.RowFilter = "Code Like '" & Trim(TextBox2.Text) & "%'"

                    If view.Count <> 0 Then

                        If view.Count = 1 Then
                            TextBox2.Text = view.Item(0).Item("Name")
                            vw.RowFilter = view.RowFilter
                            TextBox3.Text = view.Item(0).Item("mzksname")
                            TextBox4.Focus()
                        Else
                            ' ListBox2 is bound to view itself, so it lists exactly the rows of
                            ' the current filter; choosing one there narrows vw by DctID.
                            ListBox2.DataSource = view
                            ListBox2.DisplayMember = "Name"
                            ListBox2.ValueMember = "DctID"
                            ListBox2.Visible = True
                            ListBox2.SelectedIndex = 0
                            ListBox2.Focus()
                        End If
                        Exit Sub
                    End If

                    '若根据就格代码搜索不出，则根据助记符查找

                    view.Table = ResultSet.Tables("dct")
                    view.RowFilter = "HelpFail Like  '" & Trim(TextBox2.Text) & "%'"

                    If view.Count <> 0 Then
                        If view.Count = 1 Then
                            TextBox2.Text = view.Item(0).Item("Name")
                            vw.RowFilter = view.RowFilter
                            TextBox3.Text = view.Item(0).Item("mzksname")
                            TextBox4.Focus()
                        Else
                            ListBox2.DataSource = view
                            ListBox2.DisplayMember = "Name"
                            ListBox2.ValueMember = "DctID"
                            ListBox2.Visible = True
                            ListBox2.SelectedIndex = 0
                            ListBox2.Focus()
                        End If
                    Else
                        TextBox2.Text = ""
                        TextBox2.Focus()
                    End If

                End If
            End If

        Catch
            MsgBox("非法操作，请继续", MsgBoxStyle.Critical, "【lannedor】操作提示")
        End Try
    End Sub

#Region "  ListBox1上下键选择  "

    ''' <summary>
    ''' Enter on the full list filters vw to the selected DctID, for example "DctID=12", and copies
    ''' that doctor's name and department to the form. vw's table is reassigned on every key, before
    ''' the Enter check.
    ''' </summary>
    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        vw.Table = ResultSet.Tables("dct")
        If e.KeyCode = Keys.Enter Then
            vw.RowFilter = "DctID=" & _
            (ListBox1.SelectedValue)
            TextBox2.Text = vw.Item(0).Item("Name")
            TextBox3.Text = vw.Item(0).Item("mzksname")
            ListBox1.Visible = False
            TextBox4.Focus()
        End If
    End Sub

#End Region

#Region "  TextBox4回车事件  "

    ''' <summary>
    ''' Runs the same three-tier lookup as TextBox2_KeyDown, for fee items in "Fee": exact Name,
    ''' then Code prefix, then HelpFail prefix. ListBox4 handles several matches and ListBox3
    ''' handles an empty box. A chosen item narrows vw2 and moves focus to the amount box TextBox5.
    ''' Here the empty test is not trimmed, so a box holding only spaces goes on to the filters.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then
                view2.Table = ResultSet.Tables("Fee")
                If TextBox4.Text = "" Then
                    ListBox3.Visible = True
                    ListBox3.Focus()
                Else

                    view2.RowFilter = "Name= '" & Trim(TextBox4.Text) & "'"

                    If view2.Count <> 0 Then
                        TextBox4.Text = view2.Item(0).Item("name")
                        vw2.RowFilter = view2.RowFilter
                        TextBox5.Focus()
                        Exit Sub
                    End If

                    '若是无法查询到此商品名称则根据就格代码搜索

                    view2.Table = ResultSet.Tables("Fee")
                    view2.RowFilter = "Code  Like'" & Trim(TextBox4.Text) & "%'"

                    If view2.Count <> 0 Then
                        If view2.Count = 1 Then
                            TextBox4.Text = view2.Item(0).Item("name")
                            vw2.RowFilter = view2.RowFilter
                            TextBox5.Focus()
                        Else
                            ListBox4.DataSource = view2
                            ListBox4.DisplayMember = "Name"
                            ListBox4.ValueMember = "MzFeeID"
                            ListBox4.Visible = True
                            ListBox4.SelectedIndex = 0
                            ListBox4.Focus()
                        End If
                        Exit Sub
                    End If


                    '若根据就格代码搜索不出，则根据助记符查找

                    view2.Table = ResultSet.Tables("Fee")
                    view2.RowFilter = "HelpFail Like  '" & Trim(TextBox4.Text) & "%'"

                    If view2.Count <> 0 Then
                        If view2.Count = 1 Then
                            TextBox4.Text = view2.Item(0).Item("name")
                            vw2.RowFilter = view2.RowFilter
                            TextBox5.Focus()
                        Else
                            ListBox4.DataSource = view2
                            ListBox4.DisplayMember = "Name"
                            ListBox4.ValueMember = "MzFeeID"
                            ListBox4.Visible = True
                            ListBox4.SelectedIndex = 0
                            ListBox4.Focus()

                        End If
                    Else
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    End If


                End If

            End If

        Catch
            MsgBox("非法操作，请继续", MsgBoxStyle.Critical, "【lannedor】操作提示")
        End Try
    End Sub

#End Region

#Region "  Listbox3上下键选择  "

    ''' <summary>
    ''' Enter filters vw2 to the selected MzFeeID and fills the fee name, so vw2's row 0 is then the
    ''' fee item charged.
    ''' </summary>
    Private Sub ListBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox3.KeyDown
        vw2.Table = ResultSet.Tables("Fee")
        If e.KeyCode = Keys.Enter Then
            vw2.RowFilter = "MzFeeID=" & _
            (ListBox3.SelectedValue)
            TextBox4.Text = vw2.Item(0).Item("Name")
            ListBox3.Visible = False
            TextBox5.Focus()
        End If
    End Sub
#End Region

#Region "  费用进位  "
    ''' <summary>
    ''' Normalises the amount to two decimals: Val("12.5") gives "12.50", and text that Val cannot
    ''' read as a number gives "0.00".
    ''' </summary>
    Private Sub TextBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Leave
        TextBox5.Text = Val(TextBox5.Text).ToString("0.00")
    End Sub
#End Region

#Region "  TextBox5插入数据   "

    ''' <summary>
    ''' Enter commits one charge. On the first entry of a group it advances the setcode counter and
    ''' rebuilds djh, then adds one row to "zw" and one to FeeTable, clears the fee and amount boxes
    ''' and counts the entry. Button1 stays disabled until Button2 resets the form.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        If e.KeyCode = Keys.Enter Then
            Button1.Enabled = False
            TextBox5.Text = Val(TextBox5.Text).ToString("0.00")
            msum = msum + Val(TextBox5.Text).ToString("0.00")  '效果同操作手工记录薄的计算
            ' Counter rule: if zwdate is today, usernum 4 becomes 5; on a new day zwdate is set to
            ' today and usernum restarts at 1. The change stays in ResultSet until Closing writes
            ' setcode back.
            If jsq = 0 Then
                If ResultSet.Tables("setcode").Rows(0).Item("zwdate") = Today Then
                    ResultSet.Tables("setcode").Rows(0).Item("usernum") += 1
                Else
                    ResultSet.Tables("setcode").Rows(0).Item("zwdate") = Today
                    ResultSet.Tables("setcode").Rows(0).Item("usernum") = 1
                End If

                Dim lsh As Short
                lsh = ResultSet.Tables("setcode").Rows(0).Item("usernum")
                ' Uses the same format as djhcode, now with the advanced counter; the second and
                ' third entries of the group reuse this value.
                djh = Mid(Year(Today), 3) & Month(Today).ToString("00") & DateAndTime.Day(Today).ToString("00") & Userdm & lsh.ToString("000")
            End If

            ' Before any lookup, vw and vw2 have no filter, so row 0 is simply the first row of
            ' each table.
            Dim drMz As DataRow
            drMz = ResultSet.Tables("zw").NewRow
            drMz.Item("SxCode") = djh
            drMz.Item("Valename") = Trim(TextBox1.Text)
            ' The doctor comes from row 0 of vw and the fee item from row 0 of vw2. The lookups
            ' and the list box Enter handlers filter them to the doctor and fee item on screen.
            drMz.Item("DctID") = vw.Item(0).Item("DctID")
            drMz.Item("MzksID") = vw.Item(0).Item("MzksID")
            drMz.Item("mzfeeid") = vw2.Item(0).Item("MZfeeid")
            drMz.Item("yjksID") = vw2.Item(0).Item("yjksID")
            drMz.Item("Feepelf") = Val(TextBox5.Text)
            drMz.Item("userid") = UserID
            drMz.Item("usertime") = Now
            drMz.Item("isjz") = False
            drMz.Item("isback") = False
            ' The month is not padded, so month 3 adds one digit and month 11 adds two.
            drMz.Item("yearmonth") = Year(Now).ToString & Month(Now).ToString

            ResultSet.Tables("zw").Rows.Add(drMz)

            Dim dr2 As DataRow
            dr2 = FeeTable.NewRow
            dr2.Item("sxcode") = djh
            dr2.Item("valename") = Trim(TextBox1.Text)
            dr2.Item("zwname") = Trim(TextBox4.Text)
            dr2.Item("money") = Val(Trim(TextBox5.Text))
            dr2.Item("yjksname") = vw2.Item(0).Item("yjksName")
            ' DateString is the current date as text in the MM-dd-yyyy form.
            dr2.Item("usertime") = DateString

            FeeTable.Rows.Add(dr2)

            TextBox5.Text = ""
            TextBox4.Text = ""
            TextBox4.Focus()
            jsq += 1
            ' After the third entry the amount box is disabled and focus goes to Button2, whose
            ' reset sets jsq back to 0 for a new invoice number.
            If jsq >= 3 Then
                Button2.Focus()
                TextBox5.Enabled = False
            End If
        End If
    End Sub

#End Region

#Region "  窗口关闭（Closing）事件  "
    ''' <summary>
    ''' Saves the advanced setcode counter through a command builder derived from ada3's select,
    ''' then accepts the changes so the row is no longer marked modified. It then clears FeeTable's
    ''' rows and columns and the three loaded tables, so the next Load can refill them and add the
    ''' columns again.
    ''' </summary>
    Private Sub OutpatientChargeForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'update setcode parameter 
        Dim scb As New SqlClient.SqlCommandBuilder(ada3)
        ada3.Update(ResultSet, "setcode")
        ResultSet.Tables("setcode").AcceptChanges()
        'Dispose
        FeeTable.Clear()
        FeeTable.Columns.Clear()
        ResultSet.Tables("zw").Clear()
        ResultSet.Tables("dct").Clear()
        ResultSet.Tables("Fee").Clear()


        view.Dispose()
        view2.Dispose()
        Me.Dispose()
    End Sub
#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the entry boxes, re-enables Button1 and the amount box, and sets jsq to 0 so the next
    ''' charge takes a new invoice number. FeeTable rows are kept, so the grid still lists earlier
    ''' charges. Form2 is then shown modally and disposed once it closes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Button1.Enabled = True
        TextBox5.Enabled = True
        jsq = 0
        Dim f As New Form2
        f.ShowDialog()
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Enter on the multi-match list filters vw to the chosen DctID and fills the name and
    ''' department; ListBox2 is bound to view, not vw, so the list itself is unaffected.
    ''' </summary>
    Private Sub ListBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox2.KeyDown
        vw.Table = ResultSet.Tables("dct")
        If e.KeyCode = Keys.Enter Then
            vw.RowFilter = "DctID=" & _
            (ListBox2.SelectedValue)
            TextBox2.Text = vw.Item(0).Item("Name")
            TextBox3.Text = vw.Item(0).Item("mzksname")
            ListBox2.Visible = False
            TextBox4.Focus()
        End If
    End Sub

#Region "  ListBox4上下键选择  "

    ''' <summary>
    ''' Enter on the multi-match fee list filters vw2 to the chosen MzFeeID, fills the fee name and
    ''' moves to the amount box.
    ''' </summary>
    Private Sub ListBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox4.KeyDown
        vw2.Table = ResultSet.Tables("Fee")
        If e.KeyCode = Keys.Enter Then
            vw2.RowFilter = "MzFeeID=" & _
            (ListBox4.SelectedValue)
            TextBox4.Text = vw2.Item(0).Item("Name")
            ListBox4.Visible = False
            TextBox5.Focus()
        End If
    End Sub

#End Region

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

#Region "  TextBox1 KeyDown 事件  "
    ''' <summary>
    ''' A patient name is required before moving on to the doctor search; with an empty name, focus
    ''' stays in TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TextBox1.Text = "" Then
                MsgBox("病人姓名不能为空，请输入", MsgBoxStyle.Critical, "【lannedor】操作提示")
                TextBox1.Focus()
            Else
                TextBox2.Focus()
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Leaving TextBox1 with an empty name pulls focus back to it.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        If TextBox1.Text = "" Then
            TextBox1.Focus()
        End If
    End Sub

#Region "  窗口事件  "
    Private Sub OutpatientChargeForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

    End Sub

    ''' <summary>
    ''' Each activation returns focus to the patient name box.
    ''' </summary>
    Private Sub OutpatientChargeForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        TextBox1.Focus()
    End Sub
#End Region

End Class
