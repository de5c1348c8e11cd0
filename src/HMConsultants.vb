' Maintains consultant records in a Windows form: a search grid lists consultants, double-clicking
' a row loads one, and New, Edit, Save and Revert move the form between browsing and editing. Two
' fields drive the mode: AddMode is vbEmpty while browsing and vbNull while adding or editing, and
' CurRec is vbNull once a record is picked. Each action sets those fields first, then calls
' RefrForm to clear or load the name, then ActiForm, which calls ButtRefr, to set read-only states
' and buttons. Lookups go through HMWebAPIs, while saving builds SQL and runs it through
' DBFunctions.
Imports System.IO

Public Class HMConsultants
    Private ActiInit As VariantType
    ''' <summary>
    ''' vbEmpty (0) when no consultant is loaded or a new one is being added, vbNull (1) once a row
    ''' is picked or editing starts; RefrForm and ButtRefr compare it with 0, so only vbNull counts
    ''' as a loaded record.
    ''' </summary>
    Private CurRec As VariantType
    ''' <summary>
    ''' vbEmpty means browsing with read-only boxes; vbNull means a new or existing record is open,
    ''' with Save and Revert enabled.
    ''' </summary>
    Private AddMode As VariantType
    Private mQuery As String
    Private MaxCode As VariantType
    Private CurrCode As VariantType
    Private dtFindHelpData As DataTable
    Private mFindQuery As String
    Private mFindCond As String
    ''' <summary>
    ''' Add, edit, delete and print rights, read in Load from the first four characters of sAccess;
    ''' only "1" grants a right, so a shorter string leaves the missing rights off.
    ''' </summary>
    Dim AlowAdd, AlowEdt, Alowdel, AlowPrnt As Boolean

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' The key comes from WParam rather than keyData, so Enter with Shift or Ctrl is handled
        ' the same way.
        Dim keyCode As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case keyCode
            Case Keys.Enter
                Select Case ActiveControl.GetType().Name.ToUpper()
                    ' Enter in an entry control is sent on as Tab to move to the next control, and
                    ' returning True stops further handling of Enter.
                    Case "TextBox".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper()
                        SendKeys.Send("{tab}")
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(msg, keyData)
                End Select
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

    Private Sub HMConsultants_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mDllVersion As String = ""
        ' The title's version comes from this assembly's file in sComponentPath; if the file is
        ' absent the title ends in "Ver. " with nothing after it.
        Dim mDllName As String = Me.GetType.Assembly.GetName.Name & ".dll"
        If File.Exists(sComponentPath & "\" & mDllName) Then
            Dim fvi = FileVersionInfo.GetVersionInfo(sComponentPath & "\" & mDllName)
            mDllVersion = fvi.FileVersion.ToString
        End If
        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") " & "Ver. " & mDllVersion
        AlowAdd = Mid(sAccess, 1, 1) = "1"
        AlowEdt = Mid(sAccess, 2, 1) = "1"
        Alowdel = Mid(sAccess, 3, 1) = "1"
        AlowPrnt = Mid(sAccess, 4, 1) = "1"

        ActiInit = vbEmpty
        CurRec = vbEmpty
        AddMode = vbEmpty
        ' Start browsing with no record: fill the grid, then clear the boxes and set buttons from
        ' the rights.
        FindNow()
        consid.Text = 0
        RefrForm()
        ActiForm()
    End Sub

    Private Sub RefrForm()
        Dim mData As DataTable
        ' Runs while browsing or when adding; in edit mode both fields are vbNull, so the typed
        ' name is left alone. The name is cleared and reloaded only when CurRec is vbNull, by
        ' looking up consid through the web API; with no row back it stays blank.
        If (AddMode = vbEmpty) Or (AddMode = vbNull And CurRec = vbEmpty) Then
            consname.Text = ""
            If CurRec <= 0 Then
            Else
                mData = HMWebAPIs.hmconsultants_getdata(Trim(consid.Text), "")
                If mData.Rows.Count >= 1 Then
                    consname.Text = IIf(IsDBNull(mData.Rows(0)("consname")) = True, "", mData.Rows(0)("consname"))
                End If
            End If
        End If
    End Sub

    Private Sub ActiForm()
        Call ButtRefr()
        If AddMode = vbEmpty Then
            Cntr.Enabled = True
            consid.ReadOnly = True
            consname.ReadOnly = True

        Else
            Cntr.Enabled = True
            consid.ReadOnly = True
            ' In add or edit mode the code box is locked and skipped by Tab, since the code is
            ' assigned on save; only the name can change.
            consid.TabStop = False
            consname.ReadOnly = False
            consname.Focus()

        End If

    End Sub

    Private Sub ButtRefr()
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True
        If AddMode = vbEmpty Then
            cmdNew.Enabled = AlowAdd
            ' Edit needs both the right and a picked record, so it stays off after Load, Save or
            ' Revert until a grid row is double-clicked.
            cmdEdt.Enabled = AlowEdt And CurRec > 0
            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True
        Else
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click

        ' This marker has no numeric value, so Val gives 0 and cmdsav_Click allocates a new code.
        consid.Text = "**NEW**"
        CurRec = vbEmpty
        AddMode = vbNull
        RefrForm()
        ActiForm()

    End Sub

    Private Sub cmdEdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdt.Click
        AddMode = vbNull
        ' Both vbNull marks editing an existing record; RefrForm is not called, so the loaded name
        ' stays for editing.
        CurRec = vbNull
        ActiForm()
    End Sub

    Private Sub cmdsav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSav.Click
        Dim mData As DataTable
        Dim okSaving As Boolean
        Dim mMaxData As DataTable
        sIsErrors = 0

        If sIsErrors <= 0 And Len(Trim(consname.Text)) <= 0 Then
            MsgBox("Name not properly entered!", vbOKOnly, "WARNING")
            sIsErrors = sIsErrors + 1
        End If
        If sIsErrors > 0 Then
            consname.Focus()
            Exit Sub
        End If

        okSaving = True

        ' New records get max(consid)+1: a highest code of 41 gives 42, and an empty table returns
        ' NULL, so the text stays 0 and becomes 1.
        If Val(consid.Text) <= 0 Then
            consid.Text = 0
            mQuery = "Select max(consid) as MaxCode From HMConsultants "
            mMaxData = DBFunctions.getdata(dsnCompType, dsnCompStr, mQuery)
            If mMaxData.Rows.Count >= 1 Then
                If IsDBNull(mMaxData.Rows(0)("MaxCode")) = False Then consid.Text = mMaxData.Rows(0)("MaxCode")
            End If
            consid.Text = Val(consid.Text) + 1
        End If

        mQuery = "Select consid from HMConsultants where consid=" & Val(consid.Text) & " "
        mData = DBFunctions.getdata(dsnCompType, dsnCompStr, mQuery)
        ' A bare row with only consid and iscancel is inserted when the code does not exist yet,
        ' so the single Update below serves both new and edited records.
        If mData.Rows.Count <= 0 Then
            mQuery = "Insert Into HMConsultants"
            mQuery = mQuery & "(consid,iscancel) "
            mQuery = mQuery & "values(" & Val(consid.Text) & ",0)"
            sErrMessage = DBFunctions.Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) > 0 Then
                okSaving = False
                MsgBox(sErrMessage & " " & mQuery)
                Exit Sub
            End If
        End If

        If okSaving = True Then
            mQuery = "Update HMConsultants Set "
            ' Apostrophes are removed because values are joined straight into the SQL text;
            ' consdesc gets the same name and conscode the code as text.
            mQuery = mQuery & "consname='" & Trim(Replace(consname.Text, "'", "")) & "',"
            mQuery = mQuery & "consdesc='" & Trim(Replace(consname.Text, "'", "")) & "',"
            mQuery = mQuery & "conscode='" & Trim(consid.Text) & "',"
            mQuery = mQuery & "iscancel=0 "
            mQuery = mQuery & "Where consid=" & Val(consid.Text) & " "
            sErrMessage = DBFunctions.Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            ' On failure the message and query are shown and the form stays in edit mode with the
            ' entered name kept.
            If Len(Trim(sErrMessage)) > 0 Then
                okSaving = False
                MsgBox(sErrMessage & " " & mQuery)
                Exit Sub
            End If
        End If

        If okSaving = False Then Exit Sub
        ' After a successful save the form returns to browsing with no record, and the grid
        ' reloads so the new or changed name appears.
        AddMode = vbEmpty
        CurRec = vbEmpty
        consid.Text = 0
        Call FindNow()
        RefrForm()
        ActiForm()
    End Sub
    Private Sub cmdrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRev.Click
        ' Drops any unsaved edit without touching the database and returns to browsing with no
        ' record; the Refresh button below does the same.
        CurRec = vbEmpty
        AddMode = vbEmpty
        consid.Text = ""
        Call FindNow()
        RefrForm()
        ActiForm()
    End Sub
    Private Sub cmdrefr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        CurRec = vbEmpty
        AddMode = vbEmpty
        consid.Text = ""
        Call FindNow()
        RefrForm()
        ActiForm()
    End Sub

    Private Sub cmdext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub Find_Now_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Find_Now.Click
        FindNow()
    End Sub
    Private Sub FindNow()
        ' Code 0 with the search text asks for the list; this also runs on every keystroke in
        ' FindStr, calling the API each time.
        dtFindHelpData = HMWebAPIs.hmconsultants_getdata(0, Trim(FindStr.Text))
        GridFind.DataSource = dtFindHelpData.DefaultView
        SetupGridFindView()
    End Sub

    Private Sub SetupGridFindView()
        With GridFind.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(GridFind.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With GridFind
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            ' Expects at least two columns, code first then name; column 0 is what the
            ' double-click reads as consid.
            .Columns(0).Width = 70
            .Columns(0).DefaultCellStyle.BackColor = Color.Lavender
            .Columns(1).Width = 250
            .Columns(1).DefaultCellStyle.BackColor = Color.Lavender
        End With
    End Sub

    Private Sub Findstr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindStr.TextChanged
        FindNow()
    End Sub

    Private Sub GridFind_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridFind.CellDoubleClick
        ' Row index -1 is the header row, so header double-clicks are ignored.
        If (GridFind.RowCount > 0) And (e.RowIndex >= 0) Then
            With GridFind

                If IsDBNull(.Rows(e.RowIndex).Cells(0).Value) = True Then
                Else
                    consid.Text = .Rows(e.RowIndex).Cells(0).Value
                End If
            End With
        End If

        ' Picking a row sets AddMode to vbEmpty, leaving edit mode and dropping unsaved changes;
        ' CurRec becomes vbNull so RefrForm loads the name and Edit can be enabled.
        If (e.RowIndex >= 0) And (Val(consid.Text) <> 0) Then
            CurRec = vbNull
            AddMode = vbEmpty
            RefrForm()
            ActiForm()
        End If
    End Sub


End Class
