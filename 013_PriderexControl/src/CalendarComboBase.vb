' Extends a calendar combo box with form validation, a nullable Value and free-form date entry.
' TextChangedHandler stores typed text in m_SaveText whenever it differs from the last value
' recorded by OnValueChanged. CheckDate then parses that text with ParseDate and writes a
' normalised date back, either when focus leaves or at the start of Validate. Validate applies the
' Required, MinValue, MaxValue and year checks, then asks the child controls that implement
' IValidate in TabIndex order. A null date is stored as MinDate with IsNullDate set, and Value
' maps it back to Nothing.
Option Strict On
Option Explicit On

Imports System.Collections
Imports System.ComponentModel
Imports Priderex.Control.ControlBase
Imports Janus.Windows.CalendarCombo
Imports System.Drawing
Imports System.Text.RegularExpressions

Public Class CalendarComboBase
    Inherits CalendarCombo
    Implements IValidate, IComparable

    ''' <summary>
    ''' Set when Backspace or Delete is pressed with the whole text selected. TextChangedHandler
    ''' then lets the empty text clear any pending input.
    ''' </summary>
    Private m_AllowEraseBeforeCheck As Boolean = False
    Private m_Hidden As Boolean
    Private m_Required As Boolean
    Private m_ValidateName As String
    ''' <summary>
    ''' Last Value seen by OnValueChanged. Nothing, the default Date, means there is no value.
    ''' </summary>
    Private m_Value As Date = Nothing
    ''' <summary>
    ''' MaxValue and MinValue are only enforced when they are later than Date.MinValue, and only on
    ''' Required controls.
    ''' </summary>
    Private m_MaxValue As Date
    Private m_MinValue As Date
    Private m_ValueFixed As Boolean
    ''' <summary>
    ''' Text that was typed but not yet parsed. An empty string means nothing is pending.
    ''' </summary>
    Private m_SaveText As String = ""

    Public Sub New()
        MyBase.New
        ' Captured here so that CheckColors can restore it on enabled controls that are not
        ' required.
        m_DefaultBackColor = MyBase.BackColor
        MyBase.AutoSize = False
        MyBase.Width = 100
        MyBase.Height = 20
        MyBase.Nullable = True
        MyBase.NullButtonText = "Kein"
        MyBase.TodayButtonText = "Heute"
    End Sub

    '#########################################################################
    ' IValidate interface implementation
    '#########################################################################

    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Hidden() As Boolean Implements IValidate.Hidden
        Get
            Return m_Hidden
        End Get
        Set(ByVal Value As Boolean)
            m_Hidden = Value
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Required() As Boolean Implements IValidate.Required
        Get
            Return m_Required
        End Get
        Set(ByVal Value As Boolean)
            m_Required = Value
            Me.CheckColors()
        End Set
    End Property

    <Browsable(False)> _
    Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            Return TabIndex
        End Get
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            ' An explicit name wins. Otherwise the leading lowercase letters of the control name
            ' are stripped, so "dtpStartDate" yields "StartDate".
            If m_ValidateName > "" Then Return m_ValidateName

            Dim strName As String = MyBase.Name
            Dim i As Integer = 0
            Do While i < strName.Length AndAlso Char.IsLower(strName(i))
                i += 1
            Loop
            strName = strName.Substring(i)
            Return strName
        End Get
        Set(ByVal Value As String)
            m_ValidateName = Value
        End Set
    End Property

    Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj IsNot Nothing Then
            If TypeOf obj Is IValidate Then
                Dim IV As IValidate = CType(obj, IValidate)
                ' Returns the difference of the two TabIndex values, so sorting puts controls in
                ' tab order. A Nothing or non-IValidate argument throws ArgumentException.
                Return Index - IV.Index
            Else
                Throw New ArgumentException("Typ " & obj.GetType.FullName & _
                    " kann nicht mit " & MyBase.GetType.FullName & " verglichen werden.")
            End If
        Else
            Throw New ArgumentException("Nothing kann nicht mit " & MyBase.GetType.FullName & _
                " verglichen werden.")
        End If
    End Function

    Overridable Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean Implements IValidate.Validate
        If Me.Hidden Then Return (True)
        ' Pending typed text is committed first, so the checks below see the parsed date.
        CheckDate()
        If Me.Required Then
            If Me.Text = "" Then
                If showMessage Then
                    MessageBox.Show("Bitte geben Sie ein Datum im Feld """ & Me.ValidateName & """ ein.", Me.FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Focus()
                End If
                Return (False)
            ElseIf Me.MinValue > Date.MinValue AndAlso Me.Value < Me.MinValue Then
                If showMessage Then
                    MessageBox.Show("Bitte geben Sie ein Datum nach dem " & Me.MinValue.ToShortDateString & " im Feld """ & Me.ValidateName & """ ein.", Me.FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Focus()
                End If
                Return (False)
            ElseIf Me.MaxValue > Date.MinValue AndAlso Me.Value > Me.MaxValue Then
                If showMessage Then
                    MessageBox.Show("Bitte geben Sie ein Datum vor dem " & Me.MaxValue.ToShortDateString & " im Feld """ & Me.ValidateName & """ ein.", Me.FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Focus()
                End If
                Return (False)
            End If
        End If
        ' Runs for every non-null value, whether or not the control is Required.
        If Me.Value <> Nothing AndAlso Me.Value.Year < 1753 Then
            If showMessage Then
                MessageBox.Show("Bitte geben Sie ein gültiges Datum ein.", Me.FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Focus()
            End If
            Return (False)
        End If
        Dim alValidators As New ArrayList
        Dim obj As Object
        For Each obj In MyBase.Controls
            If TypeOf obj Is IValidate Then
                alValidators.Add(obj)
            End If
        Next
        ' Sort uses CompareTo, so the children are validated in TabIndex order. The first failure
        ' stops the loop and returns False.
        alValidators.Sort()
        Dim IV As IValidate
        For Each obj In alValidators
            IV = CType(obj, IValidate)
            If Not IV.Validate(showMessage) Then
                Return (False)
            End If
        Next
        Return (True)
    End Function

    '######################################################################################################
    ' Besondere Eigenschaften
    '######################################################################################################

    <Browsable(False), DefaultValue(GetType(Date), "31.12.2099")> _
    Public Shadows Property MaxDate() As Date
        Get
            Return MyBase.MaxDate
        End Get
        Set(ByVal Value As Date)
            MyBase.MaxDate = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property MaxValue() As Date
        Get
            Return m_MaxValue
        End Get
        Set(ByVal Value As Date)
            m_MaxValue = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property MinValue() As Date
        Get
            Return (m_MinValue)
        End Get
        Set(ByVal Value As Date)
            m_MinValue = Value
        End Set
    End Property

    <Browsable(False), DefaultValue(GetType(Date), "01.01.1900")> _
    Public Shadows Property MinDate() As Date
        Get
            ' The setter ignores assignments. MinDate is also the stored form of a null Value.
            Return MyBase.MinDate
        End Get
        Set(ByVal Value As Date)
        End Set
    End Property

    <Browsable(False)> _
    Public Overridable Shadows Property Value() As Date
        Get
            ' A base Value equal to MinDate also counts as null, even when Nullable is off.
            If (Me.Nullable AndAlso Me.IsNullDate) OrElse MyBase.Value = Me.MinDate Then
                Return Nothing
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal Value As Date)
            ' On a nullable control, Nothing or MinDate becomes MinDate plus IsNullDate instead of
            ' being passed to the base as is.
            If Me.Nullable Then
                If Value = Nothing OrElse Value = MinDate Then
                    MyBase.Value = Me.MinDate
                    Me.IsNullDate = True
                    Exit Property
                End If
            End If
            MyBase.Value = Value
        End Set
    End Property

    Public Property ValueFixed() As Boolean
        Get
            Return m_ValueFixed
        End Get
        Set(ByVal Value As Boolean)
            m_ValueFixed = Value
            ' Clearing ValueFixed resets the date: Nothing on a nullable control, otherwise today.
            If Not m_ValueFixed Then
                If MyBase.Nullable Then
                    Me.Value = Nothing
                Else
                    Me.Value = DateAndTime.Today
                End If
            End If
        End Set
    End Property

    '######################################################################################################
    ' private Funktionen
    '######################################################################################################

    Private m_DefaultBackColor As Color

    Private Sub CheckColors()
        ' Required fields get the Info colour while enabled, and disabled controls are always
        ' white.
        If Me.Enabled Then
            If Me.Required Then
                MyBase.BackColor = System.Drawing.SystemColors.Info
            Else
                MyBase.BackColor = m_DefaultBackColor
            End If
        Else
            MyBase.BackColor = Drawing.Color.White
        End If
    End Sub

    Public Shadows Function Focus() As Boolean
        ' ActivateTabPage is called with this control before the base Focus.
        ActivateTabPage(Me)
        Return (MyBase.Focus())
    End Function

    Private Function ParseDate(ByVal s As String) As Date
        Dim iDay As Integer
        Dim iMonth As Integer
        Dim iYear As Integer
        Dim arrValues() As String
        Try
            ' "h" or "H" on its own means today.
            If s.ToUpper = "H" Then Return DateAndTime.Today
            ' Every character that is neither a word character nor a dot becomes a dot, so "1/2"
            ' and "1-2" both become "1.2".
            s = Regex.Replace(s, "[^\w\.]", ".")
            Dim bDots As Boolean = True
            Dim i As Integer
            ' bDots stays True only if every character is a digit. Letters or underscores, which
            ' \w lets through, return Nothing, and so does any pair of adjacent dots.
            For i = 0 To s.Length - 1
                If Char.IsDigit(s(i)) = False Then bDots = False
                If CType(s(i), String) <> "." AndAlso Char.IsDigit(s(i)) = False Then Return (Nothing)
                If i > 0 AndAlso CType(s(i), String) = "." AndAlso CType(s(i - 1), String) = "." Then Return (Nothing)
            Next
            ' Digit-only input is split by length: "0102" becomes "01.02", "010224" becomes
            ' "01.02.24" and "01022024" becomes "01.02.2024". Any other length stays one number,
            ' which is read as the day.
            If bDots Then
                Select Case s.Length
                    Case 4
                        s = s.Insert(2, ".")
                    Case 6
                        s = s.Insert(2, ".")
                        s = s.Insert(5, ".")
                    Case 8
                        s = s.Insert(2, ".")
                        s = s.Insert(5, ".")
                    Case Else
                End Select
            End If
            arrValues = s.Split("."c)
            ' One part is a day in the current month and year, two parts are day and month in the
            ' current year, and three parts are a full date. More parts return Nothing.
            Select Case arrValues.Length
                Case 1
                    iDay = CType(arrValues(0), Integer)
                    iMonth = DateAndTime.Today.Month
                    iYear = DateAndTime.Today.Year
                Case 2
                    iDay = CType(arrValues(0), Integer)
                    iMonth = CType(arrValues(1), Integer)
                    iYear = DateAndTime.Today.Year
                Case 3
                    iDay = CType(arrValues(0), Integer)
                    iMonth = CType(arrValues(1), Integer)
                    iYear = CType(arrValues(2), Integer)
                    ' A two-digit year goes into the 2000s if that lands no more than five years
                    ' after the current year. Otherwise it goes into the 1900s.
                    If iYear < 100 Then
                        If 2000 + iYear - DateAndTime.Today.Year > 5 Then
                            iYear = iYear + 1900
                        Else
                            iYear = iYear + 2000
                        End If
                    End If
                    ' Years from 100 to 1752 are rejected here.
                    If iYear < 1753 Then Return (Nothing)
                Case Else
                    Return (Nothing)
            End Select
            Return (New Date(iYear, iMonth, iDay))
        Catch
            Return (Nothing)
        End Try
    End Function

    Private Sub CheckDate()
        ' Skipped when nothing is pending or the format is "HH:mm". m_SaveText is cleared before
        ' Text is set, so each pending text is consumed once, and text that cannot be parsed
        ' blanks the control.
        If m_SaveText > "" AndAlso Me.CustomFormat <> "HH:mm" Then
            Dim D As Date = ParseDate(m_SaveText)
            m_SaveText = ""
            If D <> Nothing Then
                Me.Text = D.ToShortDateString
            Else
                Me.Text = ""
            End If
            Me.Update()
            Me.EndEdit()
        End If
    End Sub

    '######################################################################################################
    ' Overridable Methods der Basisklasse
    '######################################################################################################

    Protected Overrides Sub OnEnabledChanged( _
      ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Brings the back colour in line with the new Enabled state.
        CheckColors()
    End Sub

    Protected Overrides Sub OnKeyPress( _
     ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Chr(Keys.Back) is Backspace and Chr(127) is Delete.
        If Not Me.TextBox Is Nothing AndAlso Me.TextBox.SelectionLength = Me.Text.Length AndAlso (e.KeyChar = Chr(Keys.Back) OrElse e.KeyChar = Chr(127)) Then
            m_AllowEraseBeforeCheck = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
        MyBase.OnValueChanged(e)
        ' Keeps m_Value in step with Value, so TextChangedHandler can tell text the control
        ' produced from text the user typed. This is skipped when DateFormat is 4.
        If Me.DateFormat <> 4 Then
            '. Kurzes Datum
            m_Value = Me.Value
        End If
    End Sub

    '######################################################################################################
    ' Event Handler
    '######################################################################################################

    Private Sub TextChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.TextChanged
        ' Ignored when DateFormat is 4. After a full-selection erase, the empty text overwrites
        ' any pending text, so nothing is parsed later.
        If Me.DateFormat <> 4 Then
            '. Kurzes Datum
            If Me.Text = "" AndAlso m_AllowEraseBeforeCheck Then m_SaveText = Me.Text

            ' With no value, any non-empty text is saved for parsing except the literal strings
            ' "01.02.01" and "01.02.0001".
            If m_Value = Nothing Then
                If Me.Text > "" AndAlso _
                        Me.Text <> "01.02.01" AndAlso Me.Text <> "01.02.0001" Then
                    m_SaveText = Me.Text
                End If
            ElseIf Me.Text > "" AndAlso Me.Text <> m_Value.ToString("dd.MM.yy") AndAlso Me.Text <> m_Value.ToString("dd.MM.yyyy") Then
                m_SaveText = Me.Text
            End If
        End If
    End Sub

    Private Sub LeaveHandler(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Leave
        If Me.DateFormat <> 4 Then
            '. Kurzes Datum
            CheckDate()
            ' Pending text is cleared here too, so it never carries over past leaving the control.
            m_SaveText = ""
        End If
    End Sub

End Class
