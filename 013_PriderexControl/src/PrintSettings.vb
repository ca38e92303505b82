' Rebuilds printer, page and font settings from bracketed texts such as "[Margins Left=... ]". It
' also writes fonts in the "<size> pt <name>" form that ParseFont reads. ParsePrinterSettings must
' run first, since it fills the shared PrinterName, IsValid, NoPrinter, ShouldSave and
' PrinterSettings. ParsePageSettings then applies its margin, paper and resolution helpers to that
' PrinterSettings. Apart from ParseFont, each parser catches its own errors.
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions

Public Class PrintSettings

    Public Shared Property IsValid As Boolean
    Public Shared Property NoPrinter As Boolean
    Public Shared Property PrinterName As String
    Public Shared Property PrinterSettings As PrinterSettings
    ''' <summary>
    ''' Set when the fallback to the default printer should be stored, either because the user
    ''' answered Yes or because no question was shown.
    ''' </summary>
    Public Shared Property ShouldSave As Boolean

    ''' <summary>
    ''' Reads the "&lt;size&gt; pt &lt;name&gt;" text from WriteFont, e.g. "10 pt Arial" gives size
    ''' 10 and name "Arial". An empty or Nothing s uses the default. Text without " pt " is taken as
    ''' the name, and the size comes from the default, or else from the system's default font.
    ''' </summary>
    Public Shared Function ParseFont(ByVal s As String, Optional ByVal [default] As String = "") As Font
        Dim size As Integer
        Dim name As String

        ' In Visual Basic comparison Nothing equals "", so only Nothing or an empty s is replaced
        ' by the default.
        If s <= "" Then s = [default]

        Dim i As Integer = s.IndexOf(" pt ")
        If i >= 0 Then
            size = Integer.Parse(s.Substring(0, i))
            name = s.Substring(i + 4)
        Else
            ' E.g. s "Arial" with default "12 pt Courier" gives size 12 and name Arial; with an
            ' empty default, size stays 0.
            i = [default].IndexOf(" pt ")
            If i >= 0 Then
                size = Integer.Parse([default].Substring(0, i))
            End If
            name = s
        End If

        ' Without a size, the system's default font size is taken.
        Return New Font(name, If(size > 0, size, SystemFonts.DefaultFont.SizeInPoints), GraphicsUnit.Point)
    End Function

    Public Shared Sub ParseMargins(ByVal s As String, ByRef ma As Margins)
        Try
            ' Lazy groups stop at the next label, so "[Margins Left=100 Right=100 Top=50
            ' Bottom=50]" gives the four values in hundredths of an inch.
            Dim pattern As String = "\[Margins Left=(.*?) Right=(.*?) Top=(.*?) Bottom=(.*?)\]"
            Dim regEx As New Regex(pattern, RegexOptions.IgnoreCase)
            Dim match As Match = regEx.Match(s)
            If match.Success Then
                ma.Left = Integer.Parse(match.Groups(1).Value)
                ma.Right = Integer.Parse(match.Groups(2).Value)
                ma.Top = Integer.Parse(match.Groups(3).Value)
                ma.Bottom = Integer.Parse(match.Groups(4).Value)
            End If
        Catch
        End Try
    End Sub

    Public Shared Sub ParsePaperSize(ByVal s As String, ByRef ps As PaperSize)
        Try
            Dim pattern As String = "\[PaperSize (.*?) Kind=(.*?) Height=(.*?) Width=(.*?)\]"
            Dim regEx As New Regex(pattern, RegexOptions.IgnoreCase)
            Dim match As Match = regEx.Match(s)
            If match.Success Then
                For Each _ps As PaperSize In PrinterSettings.PaperSizes
                    ' Only the Kind name, e.g. "A4", picks the size from the current printer's
                    ' list, taking the first one listed; the name in group 1 is not compared, and
                    ' with no match ps is left as it is.
                    If _ps.Kind.ToString() = match.Groups(2).Value Then
                        ps = _ps
                        If _ps.Kind = PaperKind.Custom Then
                            ps.Height = Integer.Parse(match.Groups(3).Value)
                            ps.Width = Integer.Parse(match.Groups(4).Value)
                        End If
                        Exit Sub
                    End If
                Next
            End If
        Catch
        End Try
    End Sub

    Public Shared Sub ParsePaperSource(ByVal s As String, ByRef ps As PaperSource)
        Try
            Dim pattern As String = "\[PaperSource (.*?) Kind=(.*?)\]"
            Dim regEx As New Regex(pattern, RegexOptions.IgnoreCase)
            Dim match As Match = regEx.Match(s)
            If match.Success Then
                For Each _ps As PaperSource In PrinterSettings.PaperSources
                    ' The regex only checks the form; the whole text s must equal a source's own
                    ' text, and with no Exit the last equal source wins.
                    If _ps.ToString() = s Then
                        ps = _ps
                    End If
                Next
            End If
        Catch
        End Try
    End Sub

    Public Shared Sub ParsePrinterResolution(ByVal s As String, ByRef pr As PrinterResolution)
        Try
            Dim pattern As String = "\[PrinterResolution X=(.*?) Y=(.*?)\]"
            Dim regEx As New Regex(pattern, RegexOptions.IgnoreCase)
            Dim match As Match = regEx.Match(s)
            If match.Success Then
                For Each _pr As PrinterResolution In PrinterSettings.PrinterResolutions
                    ' X and Y are compared as text, so "X=600 Y=600" picks the first listed
                    ' resolution with both values 600.
                    If _pr.X.ToString() = match.Groups(1).Value Then
                        If _pr.Y.ToString() = match.Groups(2).Value Then
                            pr = _pr
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Catch
        End Try
    End Sub

    Public Shared Sub ParsePageSettings(ByVal s As String)
        ' PrinterSettings must already be set by ParsePrinterSettings, since this read lies
        ' outside the Try.
        Dim ps As PageSettings = PrinterSettings.DefaultPageSettings

        Try
            ' The final greedy group keeps the nested "[PrinterResolution ...]" text up to the
            ' closing bracket; the other groups hand bracketed sub-texts to the helpers below.
            Dim pattern As String = "\[PageSettings: Color=(.*?), Landscape=(.*?), Margins=(.*?), PaperSize=(.*?), PaperSource=(.*?), PrinterResolution=(.*)\]"
            Dim regEx As New Regex(pattern, RegexOptions.IgnoreCase)
            Dim match As Match = regEx.Match(s)
            If match.Success Then
                ps.Color = CBool(Boolean.Parse(match.Groups(1).Value))
                ps.Landscape = CBool(Boolean.Parse(match.Groups(2).Value))
                ' A property passed ByRef is copied in and assigned back through its setter after
                ' the call.
                ParseMargins(match.Groups(3).Value, ps.Margins)
                ParsePaperSize(match.Groups(4).Value, ps.PaperSize)
                ParsePaperSource(match.Groups(5).Value, ps.PaperSource)
                ParsePrinterResolution(match.Groups(6).Value, ps.PrinterResolution)
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The text before "Copies=" holds the printer name after the 17 characters "[PrinterSettings "
    ''' (Mono puts "Printer " before them). An empty
    ''' char array makes TrimEnd remove white space. Without "Copies=", the previous shared
    ''' PrinterName is kept.
    ''' </summary>
    Public Shared Sub ParsePrinterSettings(ByVal s As String, Optional ByVal forceOld As Boolean = False, Optional ByVal showMessage As Boolean = True)
        IsValid = True
        ShouldSave = False
        NoPrinter = False

        Try
            Dim newps As New System.Drawing.Printing.PrinterSettings

            ' E.g. "[PrinterSettings Office Copies=1 ..." gives PrinterName "Office", and s then
            ' starts at "Copies=" for the regex below.
            Dim i As Integer = s.IndexOf("Copies=")
            If i >= 0 Then
                PrinterName = s.Substring(0, i).TrimEnd(New Char() {})
                PrinterName = PrinterName.Substring(PrinterName.IndexOf("[PrinterSettings ") + 17)
                s = s.Substring(i)
            End If

            ' In a remote desktop session a trailing "(umgeleitet <n>)" gets this process's
            ' session id, e.g. "Office (umgeleitet 3)" becomes "Office (umgeleitet 5)" in session
            ' 5; an empty name becomes just the suffix.
            If Environ("SESSIONNAME") IsNot Nothing AndAlso Environ("SESSIONNAME").ToUpper().Contains("RDP-TCP") Then
                Dim pattern As String = "\(umgeleitet [0-9]+\)$",
                        replacement As String = "(umgeleitet " & Diagnostics.Process.GetCurrentProcess().SessionId().ToString() & ")"
                If PrinterName > "" Then _
                    PrinterName = Regex.Replace(PrinterName, pattern, replacement) _
                Else _
                    PrinterName = replacement
            End If

            IsValid = ValidatePrinter(PrinterName)

            ' forceOld applies the saved values even when the printer is not installed.
            If IsValid OrElse forceOld Then

                ' Of the eight groups, Copies, Collate, Duplex, FromPage and ToPage are applied; a
                ' failed Short, Boolean or Integer parse lands in the Catch.
                Dim pattern As String = "Copies=(.*?) Collate=(.*?) Duplex=(.*?) FromPage=(.*?) LandscapeAngle=(.*?) MaximumCopies=(.*?) OutputPort=(.*?) ToPage=(.*)\]"

                Dim regEx As New Regex(pattern, RegexOptions.IgnoreCase)
                Dim match As Match = regEx.Match(s)
                If match.Success Then

                    newps.PrinterName = PrinterName
                    newps.Copies = Short.Parse(match.Groups(1).Value)
                    newps.Collate = Boolean.Parse(match.Groups(2).Value)
                    ' Mono writes whether the printer can print both sides (True/False) there.
                    Dim duplex As Duplex
                    ' If the text is no Duplex name, newps keeps its own duplex value.
                    If System.Enum.TryParse(match.Groups(3).Value, duplex) Then newps.Duplex = duplex
                    newps.FromPage = Integer.Parse(match.Groups(4).Value)
                    newps.ToPage = Integer.Parse(match.Groups(8).Value)

                End If

                PrinterSettings = newps

            ElseIf System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
                Dim b As Boolean = True
                If showMessage Then
                    ' b is True when the user answers No; newps was never given a name and so
                    ' holds the default printer, and ShouldSave is set when the user accepts it or
                    ' no question is asked.
                    b = (MsgBox("Der Drucker [" & PrinterName & "] ist zurzeit nicht verfügbar, daher wird der Standarddrucker [" & newps.PrinterName & "] verwendet. Soll diese Einstellung gespeichert werden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Drucker einrichten") = MsgBoxResult.No)
                End If

                If Not b OrElse Not showMessage Then ShouldSave = True

                PrinterSettings = newps
            Else
                MsgBox("Zurzeit ist kein Drucker verfügbar.", MsgBoxStyle.Information, "Drucker einrichten")
                NoPrinter = True
            End If
        Catch
            IsValid = False
        End Try

    End Sub

    Public Shared Function ValidatePrinter(ByVal printer As String) As Boolean
        Dim ps As New System.Drawing.Printing.PrinterSettings() With {.PrinterName = printer}

        Return ps.IsValid
    End Function

    Public Shared Function WriteFont(ByVal font As Font) As String
        ' CInt rounds half to even, so 10.5 pt is written as "10 pt" and 11.5 pt as "12 pt".
        Return CInt(font.SizeInPoints).ToString & " pt " & font.Name
    End Function

End Class
