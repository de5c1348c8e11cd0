Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The screen's jobs, driven through its own controls as a user would, against the test database
''' (a new HMConsultants table from src/HMConsultants.sql for each test).
''' </summary>
Public Class HMConsultantsTests
    Implements IDisposable

    ''' <summary>
    ''' The screen opened last by a test; Dispose closes it when the test ends. Tests that open
    ''' several screens dispose each one themselves before reassigning this field.
    ''' </summary>
    Private mForm As HMConsultants

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It sets the
    ''' session globals the screen reads, then rebuilds the table. Because Exec_SQL returns "" on
    ''' success, each Assert.Equal("") makes a failed statement fail the test and shows the
    ''' database's message.
    ''' </summary>
    Public Sub New()
        sMenudesc = "Consultants"
        sCompName = "Test Co"
        sUserId = "tester"
        sAccess = "1111"
        dsnCompType = "MYSQL"
        dsnCompStr = "Server=localhost;Database=hmtest;User ID=hmuser;Password=hmpass"
        sComponentPath = Path.GetDirectoryName(GetType(HMConsultants).Assembly.Location)
        Dim mDir As String = Path.GetDirectoryName(GetType(HMConsultantsTests).Assembly.Location)
        ' The table is dropped first so each test starts from an empty table. "If Exists" lets
        ' this succeed on a database where the table was never created.
        Assert.Equal("", DBFunctions.Exec_SQL(dsnCompType, dsnCompStr, "Drop Table If Exists HMConsultants"))
        Assert.Equal("", DBFunctions.Exec_SQL(dsnCompType, dsnCompStr, File.ReadAllText(Path.Combine(mDir, "HMConsultants.sql"))))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mForm IsNot Nothing Then mForm.Dispose()
    End Sub

    ''' <summary>
    ''' Each argument is a ready SQL values tuple such as "(1,'x')". Join puts commas between them,
    ''' so the arguments become one multi-row insert, and a duplicate code fails the whole insert.
    ''' </summary>
    Private Sub Seed(ParamArray mRows() As String)
        Assert.Equal("", DBFunctions.Exec_SQL(dsnCompType, dsnCompStr, "Insert Into HMConsultants (consid, consname) Values " & Join(mRows, ",")))
    End Sub

    ''' <summary>
    ''' Reads the table afresh on each call, bypassing the screen, so tests can check what was
    ''' really stored. Ordering by consid makes row indexes stable.
    ''' </summary>
    Private Function TableRows() As DataRowCollection
        Return DBFunctions.getdata(dsnCompType, dsnCompStr, "Select * From HMConsultants Order By consid").Rows
    End Function

    Private Function StoredRow(ByVal mIndex As Integer) As String()
        Return TableRows()(mIndex).ItemArray.Select(Function(v) CStr(v)).ToArray()
    End Function

    ''' <summary>
    ''' DoEvents lets the messages queued by Show run before the test asserts on the screen.
    ''' </summary>
    Private Sub OpenScreen()
        mForm = New HMConsultants
        mForm.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Searches nested containers too and takes the first control with that name.
    ''' </summary>
    Private Function Box(ByVal mName As String) As TextBox
        Return mForm.Controls.Find(mName, True)(0)
    End Function

    Private Function Btn(ByVal mName As String) As Button
        Return mForm.Controls.Find(mName, True)(0)
    End Function

    Private Function Grid() As DataGridView
        Return mForm.Controls.Find("GridFind", True)(0)
    End Function

    ''' <summary>
    ''' Joins the first cell of each grid row with spaces: rows 1, 3 and 4 give "1 3 4". Trim drops
    ''' the trailing space, and an empty grid gives "".
    ''' </summary>
    Private Function GridCodes() As String
        Dim mCodes As String = ""
        For Each mRow As DataGridViewRow In Grid().Rows
            mCodes = mCodes & mRow.Cells(0).Value & " "
        Next
        Return Trim(mCodes)
    End Function

    ''' <summary>
    ''' Double-clicks a row through the grid. This runtime's grid raises no CellDoubleClick for the
    ''' header (row -1), so that one goes to the screen's handler itself.
    ''' </summary>
    Private Sub DoubleClickRow(ByVal mRow As Integer)
        Dim mArgs As New DataGridViewCellEventArgs(0, mRow)
        If mRow >= 0 Then
            ' OnCellDoubleClick is protected, so it is reached by reflection. It raises the grid's
            ' event, which runs whatever handler the screen attached, as a user's double-click
            ' would.
            GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid(), New Object() {mArgs})
        Else
            ' The header case calls the screen's handler directly, passing the grid as sender.
            GetType(HMConsultants).GetMethod("GridFind_CellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mForm, New Object() {Grid(), mArgs})
        End If
    End Sub

    ''' <summary>Clicks the button; a message box it opens is closed from a timer. Returns the box's caption, Nothing when none opened.</summary>
    Private Function ClickClosingMsgBox(ByVal mName As String) As String
        ' PerformClick does not return while a modal message box is open. The box's own message
        ' loop still delivers this timer's ticks, and that is how the box gets closed. If no box
        ' opens, the click returns and the timer is disposed without ever ticking, so the caption
        ' stays Nothing.
        Dim mCaption As String = Nothing
        Dim mTimer As New Timer With {.Interval = 200}
        AddHandler mTimer.Tick, Sub()
                                    Dim mBox As Form = Nothing
                                    For Each mOpen As Form In Application.OpenForms
                                        ' Any open form other than the screen counts as the box.
                                        If mOpen IsNot mForm Then mBox = mOpen
                                    Next
                                    ' A tick that comes before the box appears just waits for the
                                    ' next tick.
                                    If mBox Is Nothing Then Exit Sub
                                    mTimer.Stop()
                                    mCaption = mBox.Text
                                    mBox.Close()
                                End Sub
        mTimer.Start()
        Btn(mName).PerformClick()
        mTimer.Dispose()
        Return mCaption
    End Function

    <Fact>
    Public Sub Open_ShowsTitleListAndEmptyReadOnlyRecord()
        Seed("(1,'Alice Smith')", "(2,'Bob Jones')")
        OpenScreen()
        ' The title reads menu description @ company (user) Ver. version.
        Assert.Equal("Consultants @ Test Co (tester) Ver. 1.0.0.0", mForm.Text)
        Assert.Equal("1 2", GridCodes())
        Assert.Equal("Bob Jones", Grid().Rows(1).Cells(1).Value)
        Assert.Equal("0", Box("consid").Text)
        Assert.Equal("", Box("consname").Text)
        Assert.True(Box("consid").ReadOnly And Box("consname").ReadOnly)
        mForm.Dispose()

        ' With a component path that does not exist, the title keeps "Ver. " but has no version
        ' after it.
        sComponentPath = "/no/such/folder"
        OpenScreen()
        Assert.Equal("Consultants @ Test Co (tester) Ver. ", mForm.Text)
    End Sub

    <Fact>
    Public Sub AccessRights_AddAndEditFollowTheirPositions()
        Seed("(1,'Alice Smith')")
        ' Each tuple holds an access string, whether New is enabled, and whether Edit is enabled
        ' once a row is opened. "1" gives New but not Edit, so a missing second position counts as
        ' no right.
        For Each mCase In {("11", True, True), ("02", False, False), ("1", True, False)}
            sAccess = mCase.Item1
            OpenScreen()
            Assert.Equal(mCase.Item2, Btn("cmdNew").Enabled)
            Assert.False(Btn("cmdEdt").Enabled)
            DoubleClickRow(0)
            Assert.Equal(mCase.Item3, Btn("cmdEdt").Enabled)
            mForm.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub Search_ListsNamesContainingTheText()
        Seed("(1,'Alice Smith')", "(2,'Bob Jones')", "(3,'Malik Khan')")
        OpenScreen()
        ' Setting the text alone refreshes the grid. "ali" matches codes 1 and 3 but not 2, so the
        ' match ignores case and finds text in the middle of a name.
        Box("FindStr").Text = "ali"
        Assert.Equal("1 3", GridCodes())
        ' A row inserted behind the screen appears only after Find_Now queries again.
        Seed("(4,'Ali Baba')")
        Btn("Find_Now").PerformClick()
        Assert.Equal("1 3 4", GridCodes())
        Box("FindStr").Text = ""
        Assert.Equal("1 2 3 4", GridCodes())
    End Sub

    <Fact>
    Public Sub OpenConsultant_DoubleClickShowsRowAndHeaderIsIgnored()
        Seed("(1,'Alice Smith')", "(2,'Bob Jones')")
        OpenScreen()
        ' A header double-click leaves the empty record and Edit disabled.
        DoubleClickRow(-1)
        Assert.Equal("0", Box("consid").Text)
        Assert.False(Btn("cmdEdt").Enabled)
        DoubleClickRow(1)
        Assert.Equal("2", Box("consid").Text)
        Assert.Equal("Bob Jones", Box("consname").Text)
        Assert.True(Btn("cmdEdt").Enabled)
        Btn("cmdEdt").PerformClick()
        Box("consname").Text = "Robert Jones"
        ' While editing, a header double-click keeps the typed text and leaves Save enabled.
        DoubleClickRow(-1)
        Assert.Equal("Robert Jones", Box("consname").Text)
        Assert.True(Btn("cmdSav").Enabled)
    End Sub

    <Fact>
    Public Sub AddConsultant_TakesNextCodeAndStoresTheName()
        OpenScreen()
        Btn("cmdNew").PerformClick()
        ' Until it is saved, a new record shows "**NEW**" instead of a code.
        Assert.Equal("**NEW**", Box("consid").Text)
        Assert.False(Box("consname").ReadOnly)
        Box("consname").Text = "Carol O'Neil"
        Btn("cmdSav").PerformClick()
        ' The stored values lack the apostrophe that was typed.
        Assert.Equal({"1", "Carol ONeil", "Carol ONeil", "1", "0"}, StoredRow(0))
        Assert.Equal("0", Box("consid").Text)
        Assert.Equal("", Box("consname").Text)
        Assert.False(Btn("cmdSav").Enabled)
        Assert.Equal("1", GridCodes())

        ' With codes 1 and 17 present, the next add gets 18. The new code is one past the highest
        ' code, not the row count plus one, which would be 3.
        Seed("(17,'Dan Brown')")
        Btn("cmdNew").PerformClick()
        Box("consname").Text = "Eve Adams"
        Btn("cmdSav").PerformClick()
        Assert.Equal({"18", "Eve Adams", "Eve Adams", "18", "0"}, StoredRow(2))
        Assert.Equal("1 17 18", GridCodes())
    End Sub

    <Fact>
    Public Sub EditConsultant_UpdatesTheSameCode()
        Seed("(5,'Bob Jones')")
        OpenScreen()
        DoubleClickRow(0)
        Btn("cmdEdt").PerformClick()
        Box("consname").Text = "Robert Jones"
        Btn("cmdSav").PerformClick()
        ' A count of 1 shows the save updated the row and did not insert a second one.
        Assert.Equal(1, TableRows().Count)
        Assert.Equal({"5", "Robert Jones", "Robert Jones", "5", "0"}, StoredRow(0))
        Assert.Equal("Robert Jones", Grid().Rows(0).Cells(1).Value)
        Assert.False(Btn("cmdSav").Enabled)
    End Sub

    <Fact>
    Public Sub NameCheck_EmptyNameWarnsAndSavesNothing()
        OpenScreen()
        Btn("cmdNew").PerformClick()
        ' A name made only of spaces counts as empty.
        Box("consname").Text = "   "
        Assert.Equal("WARNING", ClickClosingMsgBox("cmdSav"))
        Assert.Equal(0, TableRows().Count)
        Assert.Equal("**NEW**", Box("consid").Text)
        Assert.True(Btn("cmdSav").Enabled)
    End Sub

    <Fact>
    Public Sub SaveFailure_ShowsTheDatabaseMessageAndStaysInEdit()
        Seed("(5,'Bob Jones')")
        OpenScreen()
        DoubleClickRow(0)
        Btn("cmdEdt").PerformClick()
        ' Sixty characters is more than the name column accepts. The database's error lands in
        ' sErrMessage, while both the stored row and the typed text stay unchanged.
        Dim mTooLong As New String("x"c, 60)
        Box("consname").Text = mTooLong
        Assert.NotNull(ClickClosingMsgBox("cmdSav"))
        Assert.Contains("too long", sErrMessage)
        Assert.Equal("Bob Jones", TableRows()(0)("consname"))
        Assert.Equal(mTooLong, Box("consname").Text)
        Assert.True(Btn("cmdSav").Enabled)
    End Sub

    <Fact>
    Public Sub Cancel_AbandonsAddAndReloads()
        Seed("(1,'Alice Smith')")
        OpenScreen()
        Btn("cmdNew").PerformClick()
        Box("consname").Text = "Zed"
        ' Row 2 is added behind the screen during the add. Cancel must reload to list it, and a
        ' count of 2 shows the typed name was not saved.
        Seed("(2,'Bob Jones')")
        Btn("cmdRev").PerformClick()
        Assert.Equal(2, TableRows().Count)
        AssertBrowsingReloaded()
    End Sub

    ''' <summary>The reset and reload that Cancel and Refresh share: seeded rows 1 and 2 listed, browse mode, no record.</summary>
    Private Sub AssertBrowsingReloaded()
        Assert.Equal("1 2", GridCodes())
        Assert.Equal("", Box("consname").Text)
        Assert.True(Box("consname").ReadOnly)
        Assert.False(Btn("cmdSav").Enabled)
        Assert.False(Btn("cmdEdt").Enabled)
    End Sub

    <Fact>
    Public Sub Refresh_AbandonsEditAndReloads()
        Seed("(1,'Alice Smith')")
        OpenScreen()
        DoubleClickRow(0)
        Btn("cmdEdt").PerformClick()
        Box("consname").Text = "Zed"
        Seed("(2,'Bob Jones')")
        Btn("btnRefresh").PerformClick()
        ' The first stored name is unchanged, so Refresh saved nothing.
        Assert.Equal("Alice Smith", TableRows()(0)("consname"))
        AssertBrowsingReloaded()
    End Sub

    <Fact>
    Public Sub Close_ClosesTheScreen()
        OpenScreen()
        Btn("cmdExt").PerformClick()
        Assert.True(mForm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Enter_MovesOnFromATextBoxAndClicksAButton()
        ' The form is not shown here. RunScreen runs it in its own message loop so that SendKeys
        ' reaches it.
        mForm = New HMConsultants
        Dim mSeen As New List(Of String)
        RunScreen(Sub() Btn("cmdNew").PerformClick(),
                  Sub() mSeen.Add(mForm.ActiveControl.Name),
                  Sub() SendKeys.Send("{ENTER}"),
                  Sub() mSeen.Add(mForm.ActiveControl.Name),
                  Sub() Btn("cmdRev").Focus(),
                  Sub() SendKeys.Send("{ENTER}"),
                  Sub() mSeen.Add(If(Btn("cmdSav").Enabled, "still adding", "cancelled")))
        ' The three entries are: the focus after New, the focus after Enter, and whether Save is
        ' still enabled after Enter on the Cancel button.
        Assert.Equal(3, mSeen.Count)
        Assert.Equal("consname", mSeen(0))
        Assert.NotEqual("consname", mSeen(1))
        Assert.Equal("cancelled", mSeen(2))
    End Sub

    ''' <summary>
    ''' Runs the screen in its own message loop, where keys are handled, taking one step a timer
    ''' tick, then closes it.
    ''' </summary>
    Private Sub RunScreen(ParamArray mSteps() As Action)
        ' Each tick runs one step. After the last step the timer stops and closes the form, which
        ' ends Application.Run. The 300 ms gap gives a step's messages time to be handled before
        ' the next step runs.
        Dim mStep As Integer = 0
        Dim mTimer As New Timer With {.Interval = 300}
        AddHandler mTimer.Tick, Sub()
                                    If mStep < mSteps.Length Then
                                        mSteps(mStep)()
                                        mStep += 1
                                    Else
                                        mTimer.Stop()
                                        mForm.Close()
                                    End If
                                End Sub
        mTimer.Start()
        Application.Run(mForm)
        mTimer.Dispose()
    End Sub

    <Fact>
    Public Sub Exec_SQL_ReturnsEmptyOnSuccessAndTheMessageOnError()
        Assert.Equal("", DBFunctions.Exec_SQL(dsnCompType, dsnCompStr, "Insert Into HMConsultants (consid) Values (1)"))
        ' Inserting the same consid twice fails. The duplicate-key error comes back as the
        ' returned text instead of being thrown.
        Assert.Contains("Duplicate entry", DBFunctions.Exec_SQL(dsnCompType, dsnCompStr, "Insert Into HMConsultants (consid) Values (1)"))
    End Sub

    <Fact>
    Public Sub hmconsultants_getdata_FiltersByCodeAndName()
        Seed("(1,'Alice Smith')", "(2,'Bob Jones')", "(3,NULL)")
        ' The 0 becomes the string "0", and Val gives 0, which matches any code. An empty find
        ' text is found in every name, including the NULL name that IfNull turns into "", so all
        ' three rows come back.
        Dim mAll As DataTable = HMWebAPIs.hmconsultants_getdata(0, "")
        Assert.Equal({"consid", "consname"}, mAll.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal(3, mAll.Rows.Count)
        Dim mCode2 As DataTable = HMWebAPIs.hmconsultants_getdata("2", "")
        Assert.Equal(1, mCode2.Rows.Count)
        Assert.Equal("Bob Jones", mCode2.Rows(0)("consname"))
        ' Both filters must match, so code 1 with another row's name gives no rows.
        Assert.Equal(0, HMWebAPIs.hmconsultants_getdata("1", "Bob").Rows.Count)
    End Sub
End Class
