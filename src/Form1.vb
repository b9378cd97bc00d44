Imports Interop.novapiLib
Imports System.Runtime.InteropServices

Public Class Form1
    'API constants
    Private Const ERROR_FILE_NOT_FOUND = 2
    Private Const ERROR_ACCESS_DENIED = 5
    ''' <summary>
    ''' This name is passed to Initialize in Form1_Load, and every later profile call goes through
    ''' that initialized object.
    ''' </summary>
    Private Const PRINTER_NAME = "novaPDF for SDK v7"
    Private Const SMALL_SIZE_PROFILE = "Small Size Profile"
    Private Const FULL_OPT_PROFILE = "Full Options Profile"
    'Profile is public or private constants
    Private Const PROFILE_IS_PUBLIC = 0

	'NovaPdf option global var
	Dim mobjNovaOptions As NovaPdfOptionsClass

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    '''  The main entry point for the application.
    ''' </summary>
    Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' The steps run in this order: save the dialog into the selected profile, make that profile
    ''' active, make the novaPDF printer the default, print through the shell, then restore the
    ''' default printer. The shell "Print" verb prints to the default printer, so the default must
    ''' be set before Start.
    ''' </summary>
    Private Sub btnStartPrinting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartPrinting.Click
        'Update profile with current user options
        UpdateProfileFromDialog()

        ' The profile has already been saved above, so option edits are kept even when this check
        ' stops the print.
        If txtFileToConvert.Text.Trim() = "" then
            MessageBox.Show("No file to convert!")
            Exit Sub
        End If

        'Select selected profile for current operation
        mobjNovaOptions.SetActiveProfile2(CStr(cmbProfiles.SelectedItem), PROFILE_IS_PUBLIC)

        ' make our printer default
        mobjNovaOptions.SetDefaultPrinter

        mobjNovaOptions.LicenseShellExecuteFile(txtFileToConvert.Text)

        Dim myProcess As New Process()
        Dim started As Boolean = False
        Try
          myProcess.StartInfo.FileName = txtFileToConvert.Text
          myProcess.StartInfo.Verb = "Print"
          myProcess.StartInfo.CreateNoWindow = True
          myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
          ' started stays False if Start throws, or if it returns False because no new process was
          ' started. The wait below is then skipped.
          started = myProcess.Start()
        Catch ex As System.ComponentModel.Win32Exception
          ' 2 and 5 are the Win32 codes held in the constants above. Only these get a console
          ' message. Other Win32Exception codes pass without one, and the printer restore still
          ' runs.
          If ex.NativeErrorCode = ERROR_FILE_NOT_FOUND Then
            Console.WriteLine(ex.Message + ". Check the path and filename")
          ElseIf ex.NativeErrorCode = ERROR_ACCESS_DENIED Then
            Console.WriteLine(ex.Message + ". You do not have permission to print this file.")
          End If
        End Try
        If started Then
          ' The timeout is 10000 ms. WaitForExit returns after 10 s even if the program is still
          ' running, and the default printer is restored in either case.
          myProcess.WaitForExit(10000)   ' wait 10 seconds for printing
        End If
        ' Close releases this Process object's resources. It does not end the launched program.
        myProcess.Close()

        ' restore default printer
        mobjNovaOptions.RestoreDefaultPrinter
    End Sub


    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' FileName is copied only when the dialog is closed with OK, so Cancel keeps the file box.
        If openFileDialog1.ShowDialog() = DialogResult.OK Then txtFileToConvert.Text = openFileDialog1.FileName
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
			mobjNovaOptions = New NovaPdfOptionsClass
            mobjNovaOptions.Initialize(PRINTER_NAME, "", "", "")
            cmbProfiles.Items.Clear()

            'Add Small Size profile and full options profiles
            AddSmallProfile()
            ' Both profiles are created before enumeration so that they appear in the combo box.
            AddFullProfile()

            Dim profileName 	as String
            Dim optionValue 	as int32
            Dim activeProfile 	as String
            Dim activeProfileVis as Int32

            'Get first ever defined profile
            mobjNovaOptions.GetFirstProfile2(profileName, optionValue)
            'Get active profile name
            mobjNovaOptions.GetActiveProfile2(activeProfile, activeProfileVis)

            'Add first ever defined profile to combobox
            cmbProfiles.Items.Add(profileName)

            'If the active profile is the first created
            'then it becomes selected at startup
            If profileName = activeProfile Then
                ' Setting SelectedItem raises SelectedIndexChanged, which already loads this
                ' profile into the controls.
                cmbProfiles.SelectedItem = profileName
            End If

            ' The While loop has no exit condition. It ends only when GetNextProfile2 throws, and
            ' a NV_NO_MORE_PROFILES COMException is the normal end of the list. Any other COM
            ' error is rethrown to the outer Try.
            Try
                'Get the other profiles
                While True
                    mobjNovaOptions.GetNextProfile2(profileName, optionValue)

                    cmbProfiles.Items.Add(profileName)

                    'If the active profile is not the first created
                    'then it becomes selected at startup
                    If profileName = activeProfile Then
                        cmbProfiles.SelectedItem = profileName
                    End If
                End While
            Catch ex As System.Runtime.InteropServices.COMException
                If ex.ErrorCode <> NovaErrors.NV_NO_MORE_PROFILES Then
                    Throw(ex)
                End If
            End Try

            'If no profile is select at startup then
            'select first profile (something must be always selected)
            If cmbProfiles.SelectedIndex < 0 Then cmbProfiles.SelectedIndex = 0

            'Update user interface
            UpdateDialogFromProfile()
        Catch ex As Exception
            ' With no printer options or profiles there is nothing to convert with
            MessageBox.Show("Error loading the printer's profiles:" & vbCrLf & ex.Message)
            Me.Close()
        End Try
    End Sub

    Private Sub AddSmallProfile()
        'Define small size profile
        Try
            mobjNovaOptions.StartUpdateProfiles

            'Add small size profile
            mobjNovaOptions.AddProfile2(SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)

            'Do not ask for the file name before starting the printouts
            mobjNovaOptions.SetOptionLong2 (NovaOptions.NOVAPDF_SAVE_PROMPT, 0, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)

            'Setting the default save folder to c:\
            mobjNovaOptions.SetOptionString2(NovaOptions.NOVAPDF_SAVE_FOLDER, "c:\", SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)

            'Set default file name
            mobjNovaOptions.SetOptionString2(NovaOptions.NOVAPDF_SAVE_FILE, "PDF Converter small size.pdf", SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)

            'Set name conflict strategy
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_SAVE_CONFLICT_STRATEGY, NovaOptions.FILE_CONFLICT_STRATEGY_AUTONUMBER_NEW, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)

            'Set small size profile optimisations
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_URL_ANALIZE, 0, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_USE_IMAGE_COMPRESSION, 1, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_IMAGE_COMPRESSION_METHOD, NovaOptions.COMPRESS_METHOD_JPEG, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)
            ' Compared with the Full Options Profile, this profile uses image level 75 instead of
            ' 100 and text level 9 instead of 6, with no font embedding and no link analysis.
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_IMAGE_COMPRESSION_LEVEL, 75, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_USE_TEXT_COMPRESSION, 1, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_TEXT_COMPRESSION_LEVEL, 9, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_EMBED_ALL_FONTS, 0, SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC)

            mobjNovaOptions.EndUpdateProfiles
        Catch ex As System.Runtime.InteropServices.COMException
            ' When AddProfile2 raises NV_PROFILE_EXISTS, the option calls after it are skipped, so
            ' an existing profile keeps its stored settings and no message is shown. The update
            ' begun above is still ended.
            mobjNovaOptions.EndUpdateProfiles
            If ex.ErrorCode <> NovaErrors.NV_PROFILE_EXISTS Then
                MessageBox.Show("Error creating Small Size Profile:" & vbCrLf & ex.Message)
            End If
        End Try
    End Sub

    Private Sub AddFullProfile()

        'Define full options profile
        Try
            mobjNovaOptions.StartUpdateProfiles

            'Add full option profile
            mobjNovaOptions.AddProfile2(FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)

            'Do not ask for the file name before starting the printouts
            mobjNovaOptions.SetOptionLong2 (NovaOptions.NOVAPDF_SAVE_PROMPT, 0, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)

            'Setting the default save folder to c:\
            mobjNovaOptions.SetOptionString2(NovaOptions.NOVAPDF_SAVE_FOLDER, "c:\", FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)

            'Set default file name
            mobjNovaOptions.SetOptionString2(NovaOptions.NOVAPDF_SAVE_FILE, "[N] full", FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)

            'Set name conflict strategy
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_SAVE_CONFLICT_STRATEGY, NovaOptions.FILE_CONFLICT_STRATEGY_AUTONUMBER_NEW, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)

            'Set full options profile
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_URL_ANALIZE, 1, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_USE_IMAGE_COMPRESSION, 1, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_IMAGE_COMPRESSION_METHOD, NovaOptions.COMPRESS_METHOD_JPEG, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_IMAGE_COMPRESSION_LEVEL, 100, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_USE_TEXT_COMPRESSION, 1, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_TEXT_COMPRESSION_LEVEL, 6, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_EMBED_ALL_FONTS, 1, FULL_OPT_PROFILE, PROFILE_IS_PUBLIC)

            mobjNovaOptions.EndUpdateProfiles
        Catch ex As System.Runtime.InteropServices.COMException
            mobjNovaOptions.EndUpdateProfiles
            If ex.ErrorCode <> NovaErrors.NV_PROFILE_EXISTS Then
                MessageBox.Show("Error creating Full Options Profile:" & vbCrLf & ex.Message)
            End If
        End Try
    End Sub

    Private Sub UpdateDialogFromProfile()
        'Enable or disable dialog items based on selected profile state
        Dim optionValue As Int32 	= 0
        ' This starts as "" so the error message below has a value even if the failure comes
        ' before the profile name is read.
        Dim profileName As String 	= ""
        Dim strValue As String

        'Update user interface to reflect the selected profile
        Try
            'Starts profiles update
            mobjNovaOptions.StartUpdateProfiles

            'Take the profile options and update the UI
            profileName = CStr(cmbProfiles.SelectedItem)

            mobjNovaOptions.GetOptionLong2(NovaOptions.NOVAPDF_USE_TEXT_COMPRESSION, optionValue, profileName, PROFILE_IS_PUBLIC)
            ' Only a stored value of 1 checks the box. Any other value leaves it unchecked.
            chkCompress.CheckState = IIf(optionValue = 1, CheckState.Checked, CheckState.Unchecked)

            mobjNovaOptions.GetOptionLong2(NovaOptions.NOVAPDF_URL_ANALIZE, optionValue, profileName, PROFILE_IS_PUBLIC)
            chkDetectLinks.CheckState = IIf(optionValue = 1, CheckState.Checked, CheckState.Unchecked)

            mobjNovaOptions.GetOptionLong2(NovaOptions.NOVAPDF_EMBED_ALL_FONTS, optionValue, profileName, PROFILE_IS_PUBLIC)
            chkEmbedFonts.CheckState = IIf(optionValue = 1, CheckState.Checked, CheckState.Unchecked)

            mobjNovaOptions.GetOptionLong2(NovaOptions.NOVAPDF_ACTION_OPEN_DOCUMENT, optionValue, profileName, PROFILE_IS_PUBLIC)
            chkOpenViewer.CheckState = IIf(optionValue = 1, CheckState.Checked, CheckState.Unchecked)

            mobjNovaOptions.GetOptionString2(NovaOptions.NOVAPDF_SAVE_FILE, strValue, profileName, PROFILE_IS_PUBLIC)
            txtFilename.Text = strValue

            mobjNovaOptions.GetOptionString2(NovaOptions.NOVAPDF_INFO_SUBJECT, strValue, profileName, PROFILE_IS_PUBLIC)
            txtSubject.Text = strValue
            mobjNovaOptions.GetOptionString2(NovaOptions.NOVAPDF_INFO_TITLE, strValue, profileName, PROFILE_IS_PUBLIC)
            txtTitle.Text = strValue

            'Ends profiles update and commit changes
            mobjNovaOptions.EndUpdateProfiles
        Catch ex As Exception
            MessageBox.Show("Error retrieving profile """ + profileName + """ options:" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub UpdateProfileFromDialog()
        Dim profileName As String = CStr(cmbProfiles.SelectedItem)

        'Update user settings
        Try
            ' A checked box writes 1, and Unchecked or Indeterminate writes 0. This is the reverse
            ' of the mapping in UpdateDialogFromProfile.
            mobjNovaOptions.StartUpdateProfiles

            'Set selected profile options to the value of the corresponding options in user interface

            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_USE_TEXT_COMPRESSION, IIf(chkCompress.CheckState = CheckState.Checked, 1, 0), profileName, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_URL_ANALIZE,          IIf(chkDetectLinks.CheckState = CheckState.Checked, 1, 0), profileName, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_EMBED_ALL_FONTS,      IIf(chkEmbedFonts.CheckState =  CheckState.Checked, 1, 0), profileName, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionLong2(NovaOptions.NOVAPDF_ACTION_OPEN_DOCUMENT, IIf(chkOpenViewer.CheckState =  CheckState.Checked, 1, 0), profileName, PROFILE_IS_PUBLIC)

            mobjNovaOptions.SetOptionString2(NovaOptions.NOVAPDF_SAVE_FILE, txtFilename.Text, profileName, PROFILE_IS_PUBLIC)

            mobjNovaOptions.SetOptionString2(NovaOptions.NOVAPDF_INFO_SUBJECT, txtSubject.Text, profileName, PROFILE_IS_PUBLIC)
            mobjNovaOptions.SetOptionString2(NovaOptions.NOVAPDF_INFO_TITLE, txtTitle.Text, profileName, PROFILE_IS_PUBLIC)

            'Ends profiles update and commit changes
            mobjNovaOptions.EndUpdateProfiles
        Catch ex As Exception
            MessageBox.Show("Error saving profile """ + profileName + """ options:" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This also fires when Form1_Load sets the selection. Switching profiles reloads the controls
    ''' without saving, so edits are stored only by UpdateProfileFromDialog when printing starts.
    ''' </summary>
    Private Sub cmbProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfiles.SelectedIndexChanged
        'When selecting a new profile then
        'update the user interface
        UpdateDialogFromProfile
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


End Class
