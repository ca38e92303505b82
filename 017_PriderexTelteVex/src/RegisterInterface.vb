' Registers a .NET class for COM by running regedit on two generated REGEDIT4 scripts that share
' one temp file. Main first builds a deletion script from every key header in InterfaceReg and
' imports it. It then fills the [#AppPath] and [#Version] placeholders in the full script and
' imports that. Both runs are awaited in order, so the old keys are removed before the new ones
' are written.
Imports System.IO
Imports System.Text

Module RegisterInterface

    ''' <summary>
    ''' REGEDIT4-Files, die durch 'Main' registriert werden.
    ''' </summary>
    Private InterfaceReg As String = _
        "REGEDIT4" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\Priderex.TelteVex.XmlInterface]" & vbCrLf & _
        "@=""Priderex.TelteVex.XmlInterface""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\Priderex.TelteVex.XmlInterface\CLSID]" & vbCrLf & _
        "@=""{618FEE16-55BD-44CE-9D44-952EB5860588}""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\CLSID\{618FEE16-55BD-44CE-9D44-952EB5860588}]" & vbCrLf & _
        "@=""Priderex.TelteVex.XmlInterface""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\CLSID\{618FEE16-55BD-44CE-9D44-952EB5860588}\Implemented Categories\{62C8FE65-4EBB-45e7-B440-6E39B2CDBF29}]" & vbCrLf & _
        "@=""""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\CLSID\{618FEE16-55BD-44CE-9D44-952EB5860588}\InprocServer32]" & vbCrLf & _
        "@=""mscoree.dll""" & vbCrLf & _
        """Assembly""=""Priderex.TelteVex.Interface, Version=[#Version], Culture=neutral, PublicKeyToken=null""" & vbCrLf & _
        """Class""=""Priderex.TelteVex.XmlInterface""" & vbCrLf & _
        """CodeBase""=""file:///[#AppPath]/Priderex.TelteVex.Interface.dll""" & vbCrLf & _
        """RuntimeVersion""=""v1.1.4322""" & vbCrLf & _
        """ThreadingModel""=""Both""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\CLSID\{618FEE16-55BD-44CE-9D44-952EB5860588}\InprocServer32\[#Version]]" & vbCrLf & _
        """Assembly""=""Priderex.TelteVex.Interface, Version=[#Version], Culture=neutral, PublicKeyToken=null""" & vbCrLf & _
        """Class""=""Priderex.TelteVex.XmlInterface""" & vbCrLf & _
        """CodeBase""=""file:///[#AppPath]/Priderex.TelteVex.Interface.dll""" & vbCrLf & _
        """RuntimeVersion""=""v1.1.4322""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\CLSID\{618FEE16-55BD-44CE-9D44-952EB5860588}\ProgID]" & vbCrLf & _
        "@=""Priderex.TelteVex.XmlInterface""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\Interface\{8CC497C0-A1DF-11CE-8098-00AA0047BE5D}]" & vbCrLf & _
        "@=""ITextDocument""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\Interface\{8CC497C0-A1DF-11CE-8098-00AA0047BE5D}\ProxyStubClsid]" & vbCrLf & _
        "@=""{00020424-0000-0000-C000-000000000046}""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\Interface\{8CC497C0-A1DF-11CE-8098-00AA0047BE5D}\ProxyStubClsid32]" & vbCrLf & _
        "@=""{00020424-0000-0000-C000-000000000046}""" & vbCrLf & _
        "" & vbCrLf & _
        "[HKEY_CLASSES_ROOT\Interface\{8CC497C0-A1DF-11CE-8098-00AA0047BE5D}\TypeLib]" & vbCrLf & _
        "@=""{8CC497C9-A1DF-11CE-8098-00AA0047BE5D}""" & vbCrLf & _
        """Version""=""1.0"""

    ''' <summary>
    ''' The result acts as the process exit code: 0 after both imports, -1 when an exception was
    ''' caught.
    ''' </summary>
    <STAThread()> _
    Friend Function Main() As Integer

        Try
            ' GetTempFileName creates an empty, uniquely named file; each script written later
            ' overwrites its whole content.
            Dim RegFile As String = Path.GetTempFileName     ' Datei anlegen
            Dim RegFiles As String()
            ' Splitting on CR and LF separately leaves an empty entry between each pair; these
            ' never start with a key header, so the loop skips them.
            RegFiles = InterfaceReg.Split(Constants.vbCrLf.ToCharArray)


            Dim StrReg As String = ""

            ' Walking backwards emits the keys in reverse script order, e.g. the ProgID key comes
            ' before the InprocServer32 keys, which come before the bare CLSID key.
            For Index As Integer = RegFiles.GetLength(0) - 1 To 0 Step -1
                Dim Line As String = RegFiles(Index)

                If Line.IndexOf("[HKEY_CLASSES_ROOT\") = 0 Then
                    ' "[HKEY_CLASSES_ROOT\CLSID\{…}\ProgID]" becomes
                    ' "[-HKEY_CLASSES_ROOT\CLSID\{…}\ProgID]", which is a REGEDIT4 delete entry;
                    ' the leading line break puts each entry on its own line.
                    StrReg += vbCrLf & "[-" & Line.Substring(1)
                End If
            Next

            ' Any non-empty string compares greater than "", so the deletion runs only if at least
            ' one header was found.
            If StrReg > "" Then
                StrReg = "REGEDIT4" & StrReg
                ' Only [#Version] matters here because it occurs in a key name; [#AppPath] occurs
                ' only in values, which the deletion script leaves out.
                StrReg = StrReg.Replace("[#Version]", Windows.Forms.Application.ProductVersion)

                Dim regwriter2 As New StreamWriter(RegFile, False, Encoding.Default)
                regwriter2.Write(StrReg)
                regwriter2.Close()

                ' /s applies the file without a prompt; waiting keeps the same file from being
                ' overwritten while regedit still reads it.
                Using DeleteProcess As Diagnostics.Process = Diagnostics.Process.Start("regedit.exe", "/s """ & RegFile & """")
                    If DeleteProcess IsNot Nothing Then DeleteProcess.WaitForExit()
                End Using

            End If

            StrReg = InterfaceReg
            StrReg = StrReg.Replace("[#AppPath]", Windows.Forms.Application.StartupPath.TrimEnd("\"c).Replace("\", "/"))
            ' The version fills the Assembly values and the name of the versioned InprocServer32
            ' subkey.
            StrReg = StrReg.Replace("[#Version]", Windows.Forms.Application.ProductVersion)

            Dim regwriter As New StreamWriter(RegFile, False, Encoding.Default)
            regwriter.Write(StrReg)
            regwriter.Close()

            ' Awaited so the temp file can be removed afterwards; 0 means the import finished.
            Using ImportProcess As Diagnostics.Process = Diagnostics.Process.Start("regedit.exe", "/s """ & RegFile & """")
                If ImportProcess IsNot Nothing Then ImportProcess.WaitForExit()
            End Using
            File.Delete(RegFile)

            Return 0 ' kein Fehler
        Catch ex As Exception
            ' Errors from writing the file or starting regedit end here; after the message,
            ' execution falls through to return -1.
            MessageBox.Show(ex.Message, "RegisterInterface", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return -1
    End Function
End Module
