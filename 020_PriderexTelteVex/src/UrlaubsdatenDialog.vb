' Dialog for entering an employee's vacation allowance for one year: the day count and the date
' the days expire. Create fills the controls through LoadDialog. Insert writes a new row for the
' employee in Id and the chosen year, or hands off to Update when a row already exists. Two change
' handlers keep the expiry date tied to the chosen year.
Imports Priderex.Common
Imports Priderex.Control


Partial Public Class UrlaubsdatenDialog
    Inherits DialogBase

    ''' <summary>
    ''' Employee key, used as MUR_MIT_ID when inserting and when checking for an existing year.
    ''' </summary>
    Private m_Id As Integer


    Public Sub New()
        MyBase.New()

        'Dieser Aufruf erforderlich für den Windows Form-Designer.
        InitializeComponent()
    End Sub


    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property

    Public Overrides Sub Create()
        LoadDialog()
    End Sub

    Public Overrides Function Insert() As Object
        calVerfallsdatum.EndEdit()
        numJahr.Refresh()


        ' An expiry date still at Date.MinValue skips straight to the invalid-data message below.
        If calVerfallsdatum.Value > Date.MinValue Then
            Dim Jahr As Integer = DataConvert.ReadInteger(numJahr.Value)
            dbcUrlaubsdaten.CommandText = "select * from ST_MITARBEITER_URLAUB where MUR_MIT_ID = " & Id & " and MUR_JAHR = " & Jahr
            Dim Urlaubsdaten As New DbDataSet
            dbcUrlaubsdaten.Fill(Urlaubsdaten.DataSet)
            ' Only one row per employee and year is inserted; an existing row leads to the
            ' overwrite prompt instead.
            If Urlaubsdaten.Rows.Count = 0 Then
                dbcUrlaubsdaten.CommandText = "insert into ST_MITARBEITER_URLAUB (MUR_MIT_ID, MUR_JAHR, MUR_VERFALL, MUR_ANZAHL) values " & _
                                            " (" & Id & ", " & Jahr & ", " & DataConvert.WriteDate(calVerfallsdatum.Value) & _
                                            ", " & DataConvert.ReadInteger(numTage.Value) & ")"
                dbcUrlaubsdaten.ExecuteNonQuery()
                Return True
            Else
                If MessageBox.Show("Es sind bereits Daten für das Jahr " & Jahr & " vorhanden. Sollen die Daten überschrieben werden?", "Daten vorhanden", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Return Update()
                End If
            End If
        End If

        ' Reached when the date is unset or the user declines to overwrite, so the method returns
        ' Nothing.
        MessageBox.Show("Die eingegebenen Daten sind ungültig, es hat keine Buchung stattgefunden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Return Nothing
    End Function

    Public Overrides Sub LoadDialog()
        ' Edit mode needs a positive IdValue outside insert mode; the record is then looked up by
        ' MUR_ID and its year is locked.
        If Not IdValue Is Nothing AndAlso DataConvert.ReadInteger(IdValue) > 0 AndAlso Not InsertMode Then
            dbcUrlaubsdaten.CommandText = "select * from ST_MITARBEITER_URLAUB where MUR_ID = " & DataConvert.ReadInteger(IdValue)
            Dim Urlaub As New Database.DbUrlaub
            Dim Urlaubsdaten As New DbDataSet
            dbcUrlaubsdaten.Fill(Urlaubsdaten.DataSet)
            Urlaub.Id = Id
            ' Reads the first returned row, so the MUR_ID query must match a record.
            Urlaub.Jahr = DataConvert.ReadInteger(Urlaubsdaten.Rows(0)("MUR_JAHR"))
            numJahr.Value = Urlaub.Jahr
            numJahr.Enabled = False
            numTage.Value = Urlaub.Anzahl
            calVerfallsdatum.Value = Urlaub.Verfall
        Else
            numJahr.Value = Today.Year
            numTage.Value = 0
            ' New records default to expiry on 31 March of the following year, e.g. year 2024
            ' gives 2025-03-31.
            calVerfallsdatum.Value = New Date(Today.Year + 1, 3, 31)
        End If
    End Sub

    Protected Overrides Function LoadLayout() As String
        Return Database.DbLayout.LoadLayout(Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Name, xml)
    End Sub

    Public Overrides Function Update() As Boolean
        Dim Urlaub As New Database.DbUrlaub
        Urlaub.Id = Id
        Urlaub.Jahr = DataConvert.ReadInteger(numJahr.Value)
        Urlaub.Anzahl = DataConvert.ReadInteger(numTage.Value)
        Urlaub.Verfall = calVerfallsdatum.Value

        If Urlaub.HasErrors Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub JahrChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numJahr.ValueChanged
        ' Setting the year moves the expiry to 31 March of the next year. That raises
        ' VerfallsDatumChanged, which leaves the date alone because it is later than 31 December.
        calVerfallsdatum.Value = New Date(DataConvert.ReadInteger(numJahr.Value) + 1, 3, 31)
    End Sub

    Private Sub VerfallsDatumChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles calVerfallsdatum.ValueChanged
        Try
            ' Expiry may not fall before 31 December of the chosen year: with year 2024, a picked
            ' 2024-06-01 becomes 2024-12-31. Any exception while building or assigning the date is
            ' discarded, and the value stays as it was.
            Dim MinDate As New Date(numJahr.Value, 12, 31)
            If calVerfallsdatum.Value < MinDate Then
                calVerfallsdatum.Value = MinDate
            End If
        Catch
        End Try
    End Sub

    
End Class
