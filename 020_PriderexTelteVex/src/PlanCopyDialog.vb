' Lets the user tick calendar weeks within about one year from a given date. Setting Datum
' normalises the date to its Monday and fills grdWoche with one row per Monday-based week,
' numbered by the first-four-days rule, each with a Selected check box. OK collects the start
' dates of the ticked rows into Weeks and closes with DialogResult.OK. Callers therefore set Datum
' before showing the dialog and read Weeks only after OK. Grid layout is stored per form name
' through DbLayout.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database

Public Class PlanCopyDialog
    Inherits FormBase

#Region " Konstruktor "

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Editing must be allowed so the Selected check boxes can be ticked.
        grdWoche.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        grdWoche.RecordNavigator = False
    End Sub

#End Region

#Region " Properties "

    Private m_Datum As Date

    ''' <summary>
    ''' (DayOfWeek + 6) Mod 7 counts days since Monday: Wednesday (3) gives 2 days back, Sunday (0)
    ''' gives 6 days back to the previous Monday; the setter then rebuilds the whole week list.
    ''' </summary>
    Public Property Datum() As Date
        Get
            Return m_Datum
        End Get
        Set(ByVal Value As Date)
            ' Woche auf Montag normalisieren
            m_Datum = Value.AddDays(-((CInt(Value.DayOfWeek) + 6) Mod 7))

            Dim ds As New DataSet
            Dim dt As New DataTable("KW")
            dt.Columns.Add(New DataColumn("Selected", GetType(Boolean)))
            dt.Columns.Add(New DataColumn("KW_NUMMER", GetType(String)))
            dt.Columns.Add(New DataColumn("KW_JAHR", GetType(Integer)))
            dt.Columns.Add(New DataColumn("KW_BEGINN", GetType(Date)))
            dt.Columns.Add(New DataColumn("KW_ENDE", GetType(Date)))
            ds.Tables.Add(dt)

            Dim Woche As Integer
            Dim Jahr As Integer
            ' KwAlt starts as the week of the normalised date, so when the loop begins in that
            ' week no row is made for it.
            Dim KwAlt As Integer = DatePart(DateInterval.WeekOfYear, m_Datum, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
            Dim KwDatum As Date
            Dim KwDatumEnde As Date
            ' Today.AddDays(1 - DayOfWeek) is this week's Monday from Monday to Saturday; on a
            ' Sunday (0) it gives the following day.
            Dim HeuteMontag As Date = Today.AddDays(1 - Today.DayOfWeek)

            ' den Zeitraum ein Jahr festlegen
            KwDatum = HeuteMontag
            ' The list starts at the later of this Monday and the chosen Monday, so earlier weeks
            ' are not offered.
            If m_Datum.Subtract(KwDatum).TotalDays > 0 Then
                KwDatum = m_Datum
            End If

            ' The end lies one day short of a year after the start; the loop steps one day at a
            ' time and stops once the current day is no longer before the end.
            KwDatumEnde = KwDatum.AddYears(1).AddDays(-1)
            While KwDatumEnde.Subtract(KwDatum).TotalDays > 0
                Woche = DatePart(DateInterval.WeekOfYear, KwDatum, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
                Jahr = KwDatum.Year

                ' A week 53 whose Monday and Thursday fall in different years is labelled week 1
                ' of the Thursday's year.
                If Woche = 53 Then
                    If KwDatum.AddDays(1 - KwDatum.DayOfWeek).Year <> KwDatum.AddDays(4 - KwDatum.DayOfWeek).Year Then
                        Woche = 1
                        Jahr = KwDatum.AddDays(4 - KwDatum.DayOfWeek).Year
                    End If
                End If

                ' A row is added only on the first day of each new week number, so with a Monday
                ' start KW_BEGINN is that Monday and KW_ENDE the Sunday six days later.
                If Woche <> KwAlt Then
                    Dim dr As DataRow
                    dr = dt.NewRow
                    dr("Selected") = False
                    dr("KW_NUMMER") = Woche
                    dr("KW_JAHR") = Jahr
                    dr("KW_BEGINN") = KwDatum
                    dr("KW_ENDE") = KwDatum.AddDays(6)
                    dt.Rows.Add(dr)
                    KwAlt = Woche
                End If
                KwDatum = KwDatum.AddDays(1)
            End While
            ' Replacing the data source discards any earlier list and its ticks, so every row
            ' starts unchecked.
            grdWoche.DataSource = ds
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until OK is clicked.
    ''' </summary>
    Private m_Weeks() As Date
    Public ReadOnly Property Weeks() As Date()
        Get
            Return m_Weeks
        End Get
    End Property

#End Region

#Region " Layout "

    ''' <summary>
    ''' Layouts are stored and loaded under the form's Name.
    ''' </summary>
    Protected Overloads Overrides Function LoadLayout() As String
        Return DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overloads Overrides Sub SaveLayout(ByVal xml As String)
        DbLayout.SaveLayout(Me.Name, xml)
    End Sub

#End Region

#Region " Click Handlers "

    Private Sub OKClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim daten As New ArrayList()

        ' Reads back the rows built by the Datum setter; only ticked rows contribute their
        ' KW_BEGINN.
        For Each row As DataRow In DirectCast(grdWoche.DataSource, DataSet).Tables(0).Rows
            If DataConvert.ReadBoolean(row("Selected")) Then
                daten.Add(DataConvert.ReadDateTime(row("KW_BEGINN")))
            End If
        Next

        ' ReDim to Count - 1 gives an empty array when nothing is ticked, so Weeks is then empty
        ' rather than Nothing.
        ReDim m_Weeks(daten.Count - 1)
        Dim iPointer As Integer = 0
        For Each item As Date In daten
            m_Weeks(iPointer) = item
            iPointer += 1
        Next

        ' DialogResult OK tells the caller that Weeks has been filled.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
