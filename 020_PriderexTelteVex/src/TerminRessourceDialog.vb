' Lets the user pick one resource for an appointment: an employee, a room or a device, each from
' its own combo box filled from the database. When one box gets a value, its ValueChanged handler
' resets the other two to their NullValue and makes them optional, so normally only one selection
' remains. Art, Kurzname, Langname and the OK handler all read the boxes in the same order
' (employee, room, device) and use the first one not holding DBNull. On OK the form validates,
' stores the chosen key in IndexValue and closes with DialogResult.OK.
Imports Priderex.Common

Public Class TerminRessourceDialog
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' NullValues auf Null setzen:
        Me.cboMitarbeiter.NullValue = 0

        ' Mitarbeiterliste initialisieren:
        Me.dbcMitarbeiter.GetParameter("@ben_kurz").Value = DbConnection.UserName
        ' Both query parameters must be set before Fill, so the list is loaded for the current
        ' user and login time; the room and device lists below follow the same pattern.
        Me.dbcMitarbeiter.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboMitarbeiter.Fill()

        ' NullValues auf Null setzen:
        Me.cboRaum.NullValue = 0

        ' Raumliste initialisieren:
        Me.dbcRaum.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcRaum.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboRaum.Fill()

        ' NullValues auf Null setzen:
        Me.cboGeraet.NullValue = 0

        ' Geräteliste initialisieren:
        Me.dbcGeraet.GetParameter("@ben_kurz").Value = DbConnection.UserName
        Me.dbcGeraet.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        Me.cboGeraet.Fill()

        Me.StartControl = Me.cboMitarbeiter
    End Sub

    Public ReadOnly Property Art() As String
        Get
            ' If more than one box held a value, the employee would win. When no box is set, the
            ' result is Nothing rather than an empty string.
            If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
                Return "Mitarbeiter"
            ElseIf Me.cboRaum.Value IsNot DBNull.Value Then
                Return "Raum"
            ElseIf Me.cboGeraet.Value IsNot DBNull.Value Then
                Return "Gerät"
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property Geraet() As Object
        Get
            Return Me.cboGeraet.Value
        End Get
        Set(ByVal value As Object)
            ' A DBNull argument is mapped to the box's NullValue (0, set in the constructor)
            ' instead of being assigned directly; the Mitarbeiter and Raum setters do the same.
            If value IsNot DBNull.Value Then
                Me.cboGeraet.Value = value
            Else
                Me.cboGeraet.Value = Me.cboGeraet.NullValue
            End If
        End Set
    End Property

    Public ReadOnly Property Kurzname() As String
        Get
            If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
                ' Reads the short-name column of the selected row, checking the boxes in the same
                ' order as Art.
                Return DataConvert.ReadString(Me.cboMitarbeiter.GetValue("MIT_KURZ"))
            ElseIf Me.cboRaum.Value IsNot DBNull.Value Then
                Return DataConvert.ReadString(Me.cboRaum.GetValue("RAU_KURZ"))
            ElseIf Me.cboGeraet.Value IsNot DBNull.Value Then
                Return DataConvert.ReadString(Me.cboGeraet.GetValue("GER_KURZ"))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Langname() As String
        Get
            If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
                Return DataConvert.ReadString(Me.cboMitarbeiter.GetValue("MIT_NAME"))
            ElseIf Me.cboRaum.Value IsNot DBNull.Value Then
                Return DataConvert.ReadString(Me.cboRaum.GetValue("RAU_NAME"))
            ElseIf Me.cboGeraet.Value IsNot DBNull.Value Then
                Return DataConvert.ReadString(Me.cboGeraet.GetValue("GER_NAME"))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property Mitarbeiter() As Object
        Get
            Return Me.cboMitarbeiter.Value
        End Get
        Set(ByVal value As Object)
            If value IsNot DBNull.Value Then
                Me.cboMitarbeiter.Value = value
            Else
                Me.cboMitarbeiter.Value = Me.cboMitarbeiter.NullValue
            End If
        End Set
    End Property

    Public Property Raum() As Object
        Get
            Return Me.cboRaum.Value
        End Get
        Set(ByVal value As Object)
            If value IsNot DBNull.Value Then
                Me.cboRaum.Value = value
            Else
                Me.cboRaum.Value = Me.cboRaum.NullValue
            End If
        End Set
    End Property

    Public Overrides Sub Activate()
        ' Raum deaktivieren:
        If Config.Config.Express AndAlso Me.lblRaum.Visible Then
            Me.lblRaum.Visible = False
            Me.cboRaum.Required = False
            Me.cboRaum.Visible = False

            ' Gerät deaktivieren:
            Me.lblGeraet.Visible = False
            Me.cboGeraet.Required = False
            Me.cboGeraet.Visible = False
        End If
    End Sub

    Protected Overrides Function LoadLayout() As String
        ' Layouts are stored under the form's Name, so each dialog type keeps its own layout.
        Return Database.DbLayout.LoadLayout(Me.Name)
    End Function

    Protected Overrides Sub SaveLayout(ByVal xml As String)
        Database.DbLayout.SaveLayout(Me.Name, xml)
    End Sub

    Private Sub MitarbeiterChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboMitarbeiter.ValueChanged
        If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
            ' Raum deaktivieren:
            Me.cboRaum.Value = Me.cboRaum.NullValue
            ' The value is reset before Required is cleared. If that reset raises the room box's
            ' own ValueChanged, its else branch sets Required to True, and this line then turns it
            ' off again. Swapping the two lines would leave a hidden requirement on the emptied
            ' box.
            Me.cboRaum.Required = False

            ' Gerät deaktivieren:
            Me.cboGeraet.Value = Me.cboGeraet.NullValue
            Me.cboGeraet.Required = False
        Else
            ' When the box is cleared, it becomes required again. With nothing chosen, validation
            ' then asks for a selection.
            Me.cboMitarbeiter.Required = True
        End If
    End Sub

    Private Sub RaumChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboRaum.ValueChanged
        If Me.cboRaum.Value IsNot DBNull.Value Then
            ' Mitarbeiter deaktivieren:
            Me.cboMitarbeiter.Value = Me.cboMitarbeiter.NullValue
            Me.cboMitarbeiter.Required = False

            ' Gerät deaktivieren:
            Me.cboGeraet.Value = Me.cboGeraet.NullValue
            Me.cboGeraet.Required = False
        Else
            Me.cboRaum.Required = True
        End If
    End Sub

    Private Sub GeraetChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles cboGeraet.ValueChanged
        If Me.cboGeraet.Value IsNot DBNull.Value Then
            ' Mitarbeiter deaktivieren:
            Me.cboMitarbeiter.Value = Me.cboMitarbeiter.NullValue
            Me.cboMitarbeiter.Required = False

            ' Raum deaktivieren:
            Me.cboRaum.Value = Me.cboRaum.NullValue
            Me.cboRaum.Required = False
        Else
            Me.cboGeraet.Required = True
        End If
    End Sub

    Private Sub OKButtonClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Validate(True) enforces the Required flags set by the change handlers. The first
        ' non-DBNull box, employee before room before device, supplies IndexValue.
        If Me.Validate(True) Then
            ' BindObjekte füllen:
            If Me.cboMitarbeiter.Value IsNot DBNull.Value Then
                Me.IndexValue = Me.cboMitarbeiter.Value
            ElseIf Me.cboRaum.Value IsNot DBNull.Value Then
                Me.IndexValue = Me.cboRaum.Value
            ElseIf Me.cboGeraet.Value IsNot DBNull.Value Then
                Me.IndexValue = Me.cboGeraet.Value
            End If

            ' The result is set only after a successful validation. A failed validation leaves the
            ' dialog open.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
