Imports System.ComponentModel

''' <summary>Validierbare Ganzzahl-Eingabe.
''' </summary>
Public Class IntegerUpDownBase
    Inherits Janus.Windows.GridEX.EditControls.IntegerUpDown
    Implements IValidate, IComparable

#Region " Eigenschaften "

    ''' <summary>
    ''' When True, Validate returns True immediately without checking the value or any child
    ''' controls.
    ''' </summary>
    Private m_Hidden As Boolean

    ''' <summary>Wenn diese Eigenschaft angegeben ist, wird die Startvalidierung ignoriert.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
      Public Overridable Property Hidden() As Boolean Implements IValidate.Hidden
        Get
            Return Me.m_Hidden
        End Get
        Set(ByVal value As Boolean)
            Me.m_Hidden = value
        End Set
    End Property

    Private m_Required As Boolean

    ''' <summary>Gibt an ob die Eingabe des Benutzers mindestens einen Wert enthalten
    ''' muss.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
      Public Overridable Property Required() As Boolean Implements IValidate.Required
        Get
            Return Me.m_Required
        End Get
        Set(ByVal value As Boolean)
            Me.m_Required = value
            ' Recolors immediately so a field switched to required shows the Info background.
            Me.CheckColors()
        End Set
    End Property

    <Browsable(False)> _
    Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            ' Tab order doubles as validation order, because CompareTo subtracts these indexes.
            Return MyBase.TabIndex
        End Get
    End Property

    Private m_ValidateName As String

    <DefaultValue(CStr(Nothing))> _
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            ' Comparing with "" is True only for a non-empty name; otherwise the leading lowercase
            ' prefix is cut off, e.g. "intAnzahl" gives "Anzahl", and an all-lowercase name gives
            ' "".
            If Me.m_ValidateName > "" Then
                Return m_ValidateName
            Else
                ' Entfernen des Objektkürzels
                Dim ControlName As String = MyBase.Name
                Dim i As Integer = 0
                While i < ControlName.Length AndAlso Char.IsLower(ControlName.Chars(i))
                    i += 1
                End While
                ControlName = ControlName.Substring(i)
                Return ControlName
            End If
        End Get

        Set(ByVal value As String)
            Me.m_ValidateName = value
        End Set
    End Property

#End Region 'Eigenschaften

#Region " Methoden "

    Public Sub New()

        MyBase.New()

        ' Captures the initial background so CheckColors can restore it when Required is cleared.
        Me.m_DefaultBackColor = Me.BackColor

    End Sub

    ''' <summary>
    ''' Returns the TabIndex difference, e.g. 3 against 5 gives -2; Nothing or an object that is not
    ''' IValidate throws ArgumentException.
    ''' </summary>
    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        If Not obj Is Nothing Then
            If TypeOf obj Is IValidate Then
                Dim compvalidate As IValidate = CType(obj, IValidate)
                Return Me.Index - compvalidate.Index
            Else
                Throw New ArgumentException("Typ " & obj.GetType.FullName & " kann nicht mit " & Me.GetType.FullName & " verglichen werden.")
            End If
        Else
            Throw New ArgumentException("Nothing kann nicht mit " & Me.GetType.FullName & " verglichen werden.")
        End If

    End Function

    ''' <summary>Die Validierung stellt den Inhalt des Dialogfeldes über einen 
    ''' einzelnen Wert oder ein einzelnes Objekt fest.
    ''' <param name="showMessage">Meldung anzeigen</param>
    ''' </summary>
    Public Overridable Overloads Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean Implements IValidate.Validate

        If Me.Hidden Then
            Return True
        End If

        ' A required field fails for zero or negative values, so 0 does not count as an entry; the
        ' message uses FindForm, so the control must sit on a form when showMessage is True.
        If Me.Required AndAlso Me.Value <= 0 Then
            If showMessage Then
                MessageBox.Show("Bitte geben Sie eine Zahl im Feld """ & Me.ValidateName & """ ein.", _
                Me.FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Focus()
            End If
            Return False
        Else
            ' Sortierung der untergeordneten Steuerelemente nach TabIndex
            Dim al As New System.Collections.ArrayList
            For Each o As Object In Me.Controls
                If TypeOf o Is IValidate Then
                    al.Add(o)
                End If
            Next
            ' Sorting uses the children's CompareTo, so the first failing child in tab order
            ' reports and focuses, and checking stops there.
            al.Sort()

            ' Prüfung der untergeordneten Steuerelemente
            For Each o As Object In al
                If Not CType(o, IValidate).Validate(showMessage) Then
                    Return False
                End If
            Next

            Return True
        End If

    End Function

#End Region 'Methoden

#Region " Hintergrundfarbe "

    Private m_DefaultBackColor As Color

    ''' <summary>
    ''' A disabled control is always white; an enabled one is Info when required and its captured
    ''' default color otherwise.
    ''' </summary>
    Private Sub CheckColors()
        If Me.Enabled Then
            If Me.Required Then
                Me.BackColor = SystemColors.Info
            Else
                Me.BackColor = m_DefaultBackColor
            End If
        Else
            Me.BackColor = Color.White
        End If
    End Sub

    ''' <summary>Zeigt ggf. die Registerkarte des Steuerelementes an und übergibt
    ''' den Eingabebereich an das Steuerelement.
    ''' <returns>True wenn die Eingabemarke gesetzt werden konnte, ansonst False</returns>
    ''' </summary>
    Public Shadows Function Focus() As Boolean

        ' Brings the hosting tab page forward first, so a control on a hidden page can receive
        ' focus; being Shadows, this runs only for calls through this type, such as Validate's.
        Priderex.Control.ControlBase.ActivateTabPage(Me)

        Return MyBase.Focus()

    End Function

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Reapplies the colors, since enabling and disabling switch between white and the
        ' required/default background.
        Me.CheckColors()
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal e As System.EventArgs)
        MyBase.OnValueChanged(e)

        Dim f As Form = Me.FindForm()
        If TypeOf f Is DialogBase Then
            ' Any value change marks a hosting DialogBase as changed; other forms are left alone.
            CType(f, DialogBase).Dirty = True
        End If
    End Sub

#End Region 'Hintergrundfarbe

End Class
