' Stand-in for the PDF printer's options object (Interop.novapiLib), which on Windows is reached
' through a COM interop assembly that no registry serves. It keeps named profiles and their
' options in one plain file in the user's application-data folder. The printer itself is not here.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Interop.novapiLib

    Public Enum NovaOptions
        NOVAPDF_SAVE_PROMPT = 1
        NOVAPDF_SAVE_FOLDER
        NOVAPDF_SAVE_FILE
        NOVAPDF_SAVE_CONFLICT_STRATEGY
        NOVAPDF_URL_ANALIZE
        NOVAPDF_USE_IMAGE_COMPRESSION
        NOVAPDF_IMAGE_COMPRESSION_METHOD
        NOVAPDF_IMAGE_COMPRESSION_LEVEL
        NOVAPDF_USE_TEXT_COMPRESSION
        NOVAPDF_TEXT_COMPRESSION_LEVEL
        NOVAPDF_EMBED_ALL_FONTS
        NOVAPDF_ACTION_OPEN_DOCUMENT
        NOVAPDF_INFO_SUBJECT
        NOVAPDF_INFO_TITLE
        'Option values
        FILE_CONFLICT_STRATEGY_AUTONUMBER_NEW = 2
        COMPRESS_METHOD_JPEG = 1
    End Enum

    Public Enum NovaErrors
        NV_PROFILE_EXISTS = &H80040101
        NV_NO_MORE_PROFILES = &H80040102
    End Enum

    Public Class NovaPdfOptionsClass
        'The system's default printer, as far as this stand-in knows it
        Private Shared mDefaultPrinter As String = ""

        Private mPrinterName As String
        Private mPreviousDefault As String
        Private mStoreFile As String
        Private mActiveProfile As String = ""
        Private mNextProfile As Integer
        'Profiles in the order they were added: name, visibility and option values by option id
        Private mProfiles As New List(Of String)
        Private mVisibility As New Dictionary(Of String, Integer)
        Private mOptions As New Dictionary(Of String, Dictionary(Of Integer, String))

        Public Sub Initialize(ByVal printerName As String, ByVal user As String, ByVal password As String, ByVal licenseKey As String)
            mPrinterName = printerName
            mStoreFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Interop.novapiLib", printerName & ".xml")
            If Not File.Exists(mStoreFile) Then Exit Sub
            Dim store As XElement = XElement.Load(mStoreFile)
            mActiveProfile = store.@active
            For Each profile As XElement In store.<profile>
                AddProfile2(profile.@name, CInt(profile.@visibility))
                For Each opt As XElement In profile.<option>
                    mOptions(profile.@name)(CInt(opt.@id)) = opt.@value
                Next
            Next
        End Sub

        'Edits are made on the profiles held here; EndUpdateProfiles writes them to the store
        Public Sub StartUpdateProfiles()
        End Sub

        Public Sub EndUpdateProfiles()
            Dim store As New XElement("profiles", New XAttribute("active", mActiveProfile))
            For Each name As String In mProfiles
                Dim profile As New XElement("profile", New XAttribute("name", name), New XAttribute("visibility", mVisibility(name)))
                For Each opt As KeyValuePair(Of Integer, String) In mOptions(name)
                    profile.Add(New XElement("option", New XAttribute("id", opt.Key), New XAttribute("value", opt.Value)))
                Next
                store.Add(profile)
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(mStoreFile))
            store.Save(mStoreFile)
        End Sub

        Public Sub AddProfile2(ByVal profileName As String, ByVal visibility As Integer)
            If mProfiles.Contains(profileName) Then
                Throw New COMException("Profile """ & profileName & """ already exists", NovaErrors.NV_PROFILE_EXISTS)
            End If
            mProfiles.Add(profileName)
            mVisibility(profileName) = visibility
            mOptions(profileName) = New Dictionary(Of Integer, String)
        End Sub

        Public Sub GetFirstProfile2(ByRef profileName As String, ByRef visibility As Integer)
            mNextProfile = 0
            GetNextProfile2(profileName, visibility)
        End Sub

        Public Sub GetNextProfile2(ByRef profileName As String, ByRef visibility As Integer)
            If mNextProfile >= mProfiles.Count Then
                Throw New COMException("No more profiles", NovaErrors.NV_NO_MORE_PROFILES)
            End If
            profileName = mProfiles(mNextProfile)
            visibility = mVisibility(profileName)
            mNextProfile += 1
        End Sub

        Public Sub SetActiveProfile2(ByVal profileName As String, ByVal visibility As Integer)
            ProfileOptions(profileName)
            mActiveProfile = profileName
            EndUpdateProfiles()
        End Sub

        Public Sub GetActiveProfile2(ByRef profileName As String, ByRef visibility As Integer)
            profileName = mActiveProfile
            If mVisibility.ContainsKey(profileName) Then visibility = mVisibility(profileName)
        End Sub

        Public Sub SetOptionLong2(ByVal optionId As NovaOptions, ByVal value As Integer, ByVal profileName As String, ByVal visibility As Integer)
            ProfileOptions(profileName)(optionId) = CStr(value)
        End Sub

        Public Sub SetOptionString2(ByVal optionId As NovaOptions, ByVal value As String, ByVal profileName As String, ByVal visibility As Integer)
            ProfileOptions(profileName)(optionId) = value
        End Sub

        Public Sub GetOptionLong2(ByVal optionId As NovaOptions, ByRef value As Integer, ByVal profileName As String, ByVal visibility As Integer)
            Dim stored As String = ""
            value = If(ProfileOptions(profileName).TryGetValue(optionId, stored), CInt(stored), 0)
        End Sub

        Public Sub GetOptionString2(ByVal optionId As NovaOptions, ByRef value As String, ByVal profileName As String, ByVal visibility As Integer)
            If Not ProfileOptions(profileName).TryGetValue(optionId, value) Then value = ""
        End Sub

        ''' <summary>
        ''' In this stub, only a field shared by all instances changes here, and the system's
        ''' default printer stays as it was, unlike the library, which makes the named printer the
        ''' system default.
        ''' </summary>
        Public Sub SetDefaultPrinter()
            mPreviousDefault = mDefaultPrinter
            mDefaultPrinter = mPrinterName
        End Sub

        Public Sub RestoreDefaultPrinter()
            mDefaultPrinter = mPreviousDefault
        End Sub

        'This stand-in holds no licence: it never licenses a file, whatever key, setting or value is
        'given, so what is printed stays unlicensed.
        Public Sub LicenseShellExecuteFile(ByVal fileName As String)
        End Sub

        Private Function ProfileOptions(ByVal profileName As String) As Dictionary(Of Integer, String)
            If Not mOptions.ContainsKey(profileName) Then
                Throw New COMException("Profile """ & profileName & """ not found")
            End If
            Return mOptions(profileName)
        End Function
    End Class

End Namespace
