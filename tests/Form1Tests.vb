' Tests of the program's jobs: each drives Form1 as the program joins it, from an empty profile
' store of its own.
Imports System.IO
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test and calls Dispose after it, so each test gets its own
''' folder and begins with no stored profiles.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp folder keeps one test's store and document from meeting
    ''' another's.
    ''' </summary>
    Private ReadOnly mStore As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly mDocument As String = Path.Combine(mStore, "document.txt")

    ''' <summary>
    ''' The variable must be set before any Form1 is made, so that the stub's Initialize and
    ''' EndUpdateProfiles combine their store path under this folder.
    ''' </summary>
    Public Sub New()
        'Mono takes the application-data folder, where the profiles are stored, from XDG_CONFIG_HOME
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mStore)
        Directory.CreateDirectory(mStore)
        File.WriteAllText(mDocument, "A document to convert")
    End Sub

    ''' <summary>
    ''' Recursive delete removes the document and any store file the test wrote.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mStore, True)
    End Sub

    ''' <summary>
    ''' Show returns at once, unlike ShowDialog, so the test can go on to drive the open form.
    ''' </summary>
    Private Shared Function Start() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Searching all children reaches controls inside containers; if no control has that name,
    ''' indexing the empty result throws and fails the test.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    'Embed Fonts and Detect Links are checked in the Full Options Profile alone
    Private Shared Sub AssertShowsProfile(ByVal form As Form, ByVal full As Boolean, ByVal fileName As String)
        Assert.Equal(full, Find(Of CheckBox)(form, "chkEmbedFonts").Checked)
        Assert.Equal(full, Find(Of CheckBox)(form, "chkDetectLinks").Checked)
        Assert.Equal(fileName, Find(Of TextBox)(form, "txtFilename").Text)
    End Sub

    <Fact>
    Public Sub Start_ShowsTheSelectedProfilesStoredOptions()
        Dim form As Form1 = Start()
        Dim profiles As ComboBox = Find(Of ComboBox)(form, "cmbProfiles")
        ' The item order asserted here is the order the combo box holds them in.
        Assert.Equal(New Object() {"Small Size Profile", "Full Options Profile"}, profiles.Items.Cast(Of Object)().ToArray())
        Assert.Equal("Small Size Profile", profiles.SelectedItem)
        Assert.True(Find(Of CheckBox)(form, "chkCompress").Checked)
        AssertShowsProfile(form, False, "PDF Converter small size.pdf")
        form.Close()
    End Sub

    <Fact>
    Public Sub Start_ReportsAProfileStoreThatCannotBeWrittenAndCloses()
        'A file stands where the profiles' folder would be made
        File.WriteAllText(Path.Combine(mStore, "Interop.novapiLib"), "")
        'Closes the error box once it is open
        Dim reported As Boolean = False
        ' The box is modal, so the test cannot reach it directly; this timer ticks while the box
        ' runs its message loop, records whether a second form is open, and closes the last open
        ' form.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   reported = Application.OpenForms.Count > 1
                                   Application.OpenForms(Application.OpenForms.Count - 1).Close()
                               End Sub
        ' The timer must start before Start, because Start does not return while the error box is
        ' open.
        timer.Start()
        Dim form As Form1 = Start()
        ' Stopping here keeps the tick from firing later if no box ever appeared.
        timer.Stop()
        Assert.True(reported)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ChoosingAProfile_ReloadsTheControls()
        Dim form As Form1 = Start()
        Dim profiles As ComboBox = Find(Of ComboBox)(form, "cmbProfiles")
        ' Setting SelectedItem raises the same change event a user's choice would.
        profiles.SelectedItem = "Full Options Profile"
        AssertShowsProfile(form, True, "[N] full")
        profiles.SelectedItem = "Small Size Profile"
        AssertShowsProfile(form, False, "PDF Converter small size.pdf")
        form.Close()
    End Sub

    <Fact>
    Public Sub StartPrinting_SavesTheDialogIntoTheProfileAndMakesItActive()
        Dim form As Form1 = Start()
        Find(Of ComboBox)(form, "cmbProfiles").SelectedItem = "Full Options Profile"
        ' These values differ from what the Full Options Profile showed on loading, so the second
        ' start can only show them if the click saved them to the store.
        Find(Of CheckBox)(form, "chkCompress").Checked = False
        Find(Of CheckBox)(form, "chkOpenViewer").Checked = True
        Find(Of TextBox)(form, "txtFilename").Text = "report.pdf"
        Find(Of TextBox)(form, "txtTitle").Text = "Title"
        Find(Of TextBox)(form, "txtSubject").Text = "Subject"
        Find(Of TextBox)(form, "txtFileToConvert").Text = mDocument
        ' PerformClick runs the button's Click handler as a real click would.
        Find(Of Button)(form, "btnStartPrinting").PerformClick()
        form.Close()

        'A new start preselects the active profile, which keeps its saved options
        form = Start()
        Assert.Equal("Full Options Profile", Find(Of ComboBox)(form, "cmbProfiles").SelectedItem)
        Assert.False(Find(Of CheckBox)(form, "chkCompress").Checked)
        Assert.True(Find(Of CheckBox)(form, "chkOpenViewer").Checked)
        Assert.True(Find(Of CheckBox)(form, "chkEmbedFonts").Checked)
        Assert.Equal("report.pdf", Find(Of TextBox)(form, "txtFilename").Text)
        Assert.Equal("Title", Find(Of TextBox)(form, "txtTitle").Text)
        Assert.Equal("Subject", Find(Of TextBox)(form, "txtSubject").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub Cancel_ClosesTheWindow()
        Dim form As Form1 = Start()
        Find(Of Button)(form, "btnCancel").PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub Browse_CopiesTheChosenFileName()
        Dim form As Form1 = Start()
        'Fills in and accepts the modal file dialog once it is open
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                   dialog.ActiveControl.Text = mDocument
                                   CType(dialog.AcceptButton, Button).PerformClick()
                               End Sub
        timer.Start()
        Find(Of Button)(form, "btnBrowse").PerformClick()
        ' Only the text box is checked; the file itself is not opened here.
        Assert.Equal(mDocument, Find(Of TextBox)(form, "txtFileToConvert").Text)
        form.Close()
    End Sub
End Class
