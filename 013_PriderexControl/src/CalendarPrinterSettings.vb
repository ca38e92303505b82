' Holds the layout and display options for printing a calendar and round-trips them through a
' single XML element. The constructor sets defaults. Load overwrites only the attributes present
' in the element, and ToString writes the same attribute names that Load reads, so its output can
' be passed back to Load. Setting MaxColumns also sets Columns, so Columns follows the configured
' maximum until something assigns it directly. Fonts travel as "size pt name" text, written by
' WriteFont and read back through PrintSettings.ParseFont.
Imports System.Xml
Imports Priderex.Common.DataConvert

Public Class CalendarPrinterSettings
    Public StartHour As Integer
    Public EndHour As Integer
    Private m_MaxColumns As Integer
    Public Rows As Integer
    Public PrintList As Boolean
    Public ShowName As Boolean
    Public ShowDate As Boolean
    Public ShowText As Boolean
    Public ShowLastName As Boolean
    Public ShowFirstName As Boolean
    Public ShowTime As Boolean
    Public ShowActivity As Boolean
    Public ShowResources As Boolean
    Public ShowColors As Boolean
    Public HeaderFont As Font
    Public LabelFont As Font
    Public ItemFont As Font
    Public Home As String = "H"
    Public Preparation As String = "!"

    Public Sub New()
        StartHour = 7
        EndHour = 18
        MaxColumns = 5
        ' Rows is derived once from the default hours, 18 - 7 + 1 = 12, one row per hour
        ' inclusive; later changes to StartHour or EndHour do not recompute it.
        Rows = EndHour - StartHour + 1
        ShowName = True
        ShowDate = True
        ShowLastName = True
        ShowFirstName = False
        ShowTime = False
        ShowActivity = False
        ShowText = False
        HeaderFont = PrintSettings.ParseFont("24 pt Tahoma", "")
        LabelFont = PrintSettings.ParseFont("8 pt Tahoma", "")
        ItemFont = PrintSettings.ParseFont("8 pt Tahoma", "")
    End Sub

    ''' <summary>
    ''' The setter writes both m_MaxColumns and Columns, so reading Columns right after setting
    ''' MaxColumns gives the same value.
    ''' </summary>
    Public Property MaxColumns() As Integer
        Get
            Return m_MaxColumns
        End Get
        Set(ByVal Value As Integer)
            m_MaxColumns = Value
            Columns = Value
        End Set
    End Property

    Public Columns As Integer

    Public Sub Load(ByVal xml As String)
        ' The string is parsed as a fragment in element context; MoveToContent positions the
        ' reader on the root element so its attributes can be walked by index.
        Dim r As New XmlTextReader(xml, XmlNodeType.Element, Nothing)
        r.MoveToContent()
        For i As Integer = 0 To r.AttributeCount - 1
            r.MoveToAttribute(i)
            ' Each attribute is parsed inside its own Try, so a malformed value such as
            ' EndHour="x" is skipped, the field keeps its earlier value, and the remaining
            ' attributes still load. Unknown attribute names match no Case and are ignored.
            Try
                Select Case r.Name
                    Case "StartHour" : StartHour = Integer.Parse(r.Value)
                    Case "EndHour" : EndHour = Integer.Parse(r.Value)
                    ' The XML name is Columns, but the value goes through the MaxColumns setter,
                    ' so both MaxColumns and Columns receive it.
                    Case "Columns" : MaxColumns = Integer.Parse(r.Value)
                    Case "Rows" : Rows = Integer.Parse(r.Value)
                    Case "PrintList" : PrintList = Boolean.Parse(r.Value)
                    Case "ShowName" : ShowName = Boolean.Parse(r.Value)
                    Case "ShowDate" : ShowDate = Boolean.Parse(r.Value)
                    Case "ShowLastName" : ShowLastName = Boolean.Parse(r.Value)
                    Case "ShowFirstName" : ShowFirstName = Boolean.Parse(r.Value)
                    Case "ShowTime" : ShowTime = Boolean.Parse(r.Value)
                    Case "ShowActivity" : ShowActivity = Boolean.Parse(r.Value)
                    Case "ShowResources" : ShowResources = Boolean.Parse(r.Value)
                    Case "ShowColors" : ShowColors = Boolean.Parse(r.Value)
                    Case "ShowText" : ShowText = Boolean.Parse(r.Value)
                    Case "HeaderFont" : HeaderFont = PrintSettings.ParseFont(r.Value, "24 pt Tahoma")
                    Case "LabelFont" : LabelFont = PrintSettings.ParseFont(r.Value, "8 pt Tahoma")
                    Case "ItemFont" : ItemFont = PrintSettings.ParseFont(r.Value, "8 pt Tahoma")
                    Case "Home" : Home = r.Value
                    Case "Preparation" : Preparation = r.Value
                End Select
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Numbers and booleans are written with ToString, for example True, which Boolean.Parse in
    ''' Load accepts back. Home and Preparation get no surrounding quotes here, so Quote must supply
    ''' its own delimiters.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim r As String = "<CalendarPrinterSettings"
        r &= " StartHour=""" & StartHour.ToString & """"
        r &= " EndHour=""" & EndHour.ToString & """"
        r &= " Columns=""" & MaxColumns.ToString & """"
        r &= " Rows=""" & Rows.ToString & """"
        r &= " PrintList=""" & PrintList.ToString & """"
        r &= " ShowName=""" & ShowName.ToString & """"
        r &= " ShowDate=""" & ShowDate.ToString & """"
        r &= " ShowLastName=""" & ShowLastName.ToString & """"
        r &= " ShowFirstName=""" & ShowFirstName.ToString & """"
        r &= " ShowTime=""" & ShowTime.ToString & """"
        r &= " ShowActivity=""" & ShowActivity.ToString & """"
        r &= " ShowResources=""" & ShowResources.ToString & """"
        r &= " ShowColors=""" & ShowColors.ToString & """"
        r &= " ShowText=""" & ShowText.ToString & """"
        r &= " Home=" & Quote(Home)
        r &= " Preparation=" & Quote(Preparation)
        r &= " HeaderFont=""" & WriteFont(HeaderFont) & """"
        r &= " LabelFont=""" & WriteFont(LabelFont) & """"
        r &= " ItemFont=""" & WriteFont(ItemFont) & """"
        r &= " />"
        Return r
    End Function

    Public Shared Function WriteFont(ByVal printFont As Font) As String
        ' CInt rounds half to even, so 8.5 pt is written as "8 pt" and 9.5 pt as "10 pt";
        ' fractional sizes do not survive a save and load.
        Return CInt(printFont.SizeInPoints).ToString & " pt " & printFont.Name
    End Function
End Class
