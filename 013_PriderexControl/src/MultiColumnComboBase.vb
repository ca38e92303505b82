' Extends the Janus multi-column combo so that it takes part in the IValidate form validation
' shared with the other controls here. Validate skips hidden combos and rejects a missing value
' when Required. For the free-text combo style it also rejects an incomplete entry reported by
' IsIncomplete. It then validates IValidate child controls in TabIndex order, which CompareTo
' supplies to ArrayList.Sort. Required also drives the background colour through CheckColors,
' value changes mark a surrounding DialogBase as dirty, and a click on a drop-down-list combo
' opens its list.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
''' <summary>
''' Basisklasse für ganz normale Janus MultiColumn ComboBoxen
''' Für Combos, die geöffnet werden müssen, um den Wert lesen/setzen zu können. Der Wert wird nicht automatisch aus dem DataSource ausselesen.
''' </summary>
''' <remarks></remarks>
Public Class MultiColumnComboBase
    Inherits MultiColumnCombo
    Implements IValidate
    Implements IComparable

    Public Sub New()
        'für korrekte Fehlermarkierung muss das so aussehen
        Me.DropDownList.AllowColumnDrag = False
        Me.DropDownList.ColumnHeaders = InheritableBoolean.True
        Me.AutoSize = False
    End Sub

    Private m_Hidden As Boolean
    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Hidden() As Boolean Implements IValidate.Hidden
        Get
            Return Me.m_Hidden
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Hidden = Value
        End Set
    End Property

    Private m_Required As Boolean
    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Required() As Boolean Implements IValidate.Required
        Get
            Return Me.m_Required
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Required = Value
            ' Recolours at once, so a required field is highlighted as soon as the property is
            ' set.
            Me.CheckColors()
        End Set
    End Property

    <Browsable(False)> _
        Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            Return Me.TabIndex
        End Get
    End Property

    Private m_ValidateName As String
    <DefaultValue(CStr(Nothing))> _
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            ' Without an explicit name, the leading lowercase letters of the control name are cut
            ' off: cboCustomer gives Customer, and an all-lowercase name gives an empty string.
            ' The result appears in the validation message.
            Dim erg As String
            If Me.m_ValidateName > "" Then
                erg = Me.m_ValidateName
            Else
                erg = MyBase.Name
                Dim i As Integer = 0
                While i < erg.Length AndAlso Char.IsLower(erg.Chars(i))
                    i += 1
                End While
                erg = erg.Substring(i)
            End If
            Return erg
        End Get
        Set(ByVal Value As String)
            Me.m_ValidateName = Value
        End Set
    End Property

    ''' <summary>
    ''' Orders by TabIndex through Index: 3 against 5 gives -2, so Sort puts the lower tab index
    ''' first. Nothing, or an object that is not IValidate, throws ArgumentException, so every item
    ''' sorted with this must implement IValidate.
    ''' </summary>
    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim erg As Integer
        If obj IsNot Nothing Then
            If TypeOf obj Is IValidate Then
                Dim val As IValidate = DirectCast(obj, IValidate)
                erg = Me.Index - val.Index
            Else
                Throw New ArgumentException("Typ " & obj.GetType.FullName & _
                                            " kann nicht mit " & MyBase.GetType.FullName & _
                                            " verglichen werden.")
            End If
        Else
            Throw New ArgumentException("Nothing kann nicht mit " & MyBase.GetType.FullName & _
                                            " verglichen werden.")
        End If
        Return erg
    End Function


    Public Overridable Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean Implements Priderex.Control.IValidate.Validate
        ' A hidden combo passes at once, and its child controls are not checked either.
        If Me.Hidden Then
            Return True
        Else
            If Me.Required Then
                ' In Combo style, where text can be typed, a selected list row is needed as well
                ' as a value. The other styles need only a value that is neither Nothing nor
                ' DBNull.
                If (Me.ComboStyle <> ComboStyle.Combo OrElse Me.SelectedIndex >= 0) AndAlso Not (Me.Value Is Nothing OrElse Me.Value Is DBNull.Value) Then
                    'OK
                Else
                    If showMessage Then
                        Me.ShowValidateMessage()
                    End If
                    Return False
                End If
            Else
                ' An optional free-text combo still fails when CheckIncomplete is on and
                ' IsIncomplete reports an unfinished entry. The base IsIncomplete returns False,
                ' so this check takes effect only in a derived class that overrides it.
                If Me.ComboStyle = ComboStyle.Combo AndAlso _
                    CheckIncomplete AndAlso Me.IsIncomplete Then
                    If showMessage Then
                        Me.ShowValidateMessage()
                    End If
                    Return False
                End If
            End If

            'die Kinder
            Dim arr As New ArrayList
            Dim c As Object
            For Each c In Me.Controls
                If TypeOf c Is IValidate Then
                    arr.Add(c)
                End If
            Next
            ' Sorting uses the children's CompareTo, so they are checked in tab order, and the
            ' first failure, with its message, stops the rest.
            arr.Sort()
            Dim v As IValidate
            For Each v In arr
                If Not v.Validate(showMessage) Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    Private m_CheckIncomplete As Boolean = True
    <DefaultValue(GetType(Boolean), "True")> _
    Public Overridable Property CheckIncomplete() As Boolean
        Get
            Return Me.m_CheckIncomplete
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CheckIncomplete = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading the drop-down row count can throw; in that case this returns 0 instead.
    ''' </summary>
    <Browsable(False)> _
 Public Overridable ReadOnly Property Count() As Integer
        Get
            Try
                Return Me.DropDownList.RowCount
            Catch
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Only hides the property from the designer's property browser; reads and writes pass straight
    ''' to the base Value.
    ''' </summary>
    <Browsable(False), DefaultValue(GetType(Object), "")> _
Public Overridable Shadows Property Value() As Object
        Get
            Return MyBase.Value
        End Get
        Set(ByVal Value As Object)
            MyBase.Value = value
        End Set
    End Property

#Region " Private "

    ''' <summary>
    ''' Captured by the field initializer, which runs before the constructor body, so it holds the
    ''' back colour the control had at creation. CheckColors restores this value when Required is
    ''' off.
    ''' </summary>
    Private m_DefaultBackColor As Color = Me.BackColor

    ''' <summary>
    ''' A disabled combo gets white whatever Required says. An enabled one gets the system info
    ''' colour when required, and the captured default otherwise.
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

#End Region
    ''' <summary>
    ''' ControlBase.ActivateTabPage is called with this control first. Because this method shadows
    ''' rather than overrides, callers holding a plain Control reference reach the base Focus and
    ''' skip that step.
    ''' </summary>
    Public Shadows Function Focus() As Boolean
        ControlBase.ActivateTabPage(Me)
        Return MyBase.Focus()
    End Function

    ''' <summary>
    ''' Hook for derived combos; Validate asks it only in Combo style with CheckIncomplete on and
    ''' Required off.
    ''' </summary>
    Public Overridable Function IsIncomplete() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' With no BindingContext nothing is selected. Otherwise the first row becomes the value, taken
    ''' from the ValueMember column or, when ValueMember is empty, from column 0.
    ''' </summary>
    Public Overridable Sub SelectFirst()
        If Me.BindingContext Is Nothing Then
            'das ist eine Notlösung für das initialisieren, wenn gerade KEIN Datenset geladen ist
        ElseIf Me.DropDownList.RowCount > 0 Then
            Me.DropDownList.MoveFirst()
            If Me.ValueMember > "" Then
                Me.Value = Me.DropDownList.GetValue(Me.ValueMember)
            Else
                Me.Value = Me.DropDownList.GetValue(0)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same as SelectFirst but takes the second row, so it needs at least two rows; with fewer, the
    ''' value is left unchanged.
    ''' </summary>
    Public Overridable Sub SelectSecond()
        If Me.BindingContext Is Nothing Then
            'das ist eine Notlösung für das initialisieren, wenn gerade KEIN Datenset geladen ist
        ElseIf Me.DropDownList.RowCount > 1 Then
            Me.DropDownList.MoveFirst()
            Me.DropDownList.MoveNext()
            If Me.ValueMember > "" Then
                Me.Value = Me.DropDownList.GetValue(Me.ValueMember)
            Else
                Me.Value = Me.DropDownList.GetValue(0)
            End If
        End If
    End Sub

    Public Overridable Sub ShowValidateMessage()
        ' The form caption comes from FindForm. Focus here is the shadowed method, so the tab page
        ' step runs before the field gets focus.
        MessageBox.Show("Bitte wählen Sie einen Eintrag im Feld """ & Me.ValidateName & """ aus.", Me.FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.Focus()
    End Sub


    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        ' A drop-down list allows no typing, so a click opens the list unless it is already open.
        If Me.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList AndAlso Me.DroppedDown = False Then
            Me.DroppedDown = True
        End If
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        Me.CheckColors()
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
        MyBase.OnValueChanged(e)
        Dim frm As Form = Me.FindForm
        ' Value changes made after the dialog's result is already OK do not set Dirty, and forms
        ' that are not a DialogBase are left alone.
        If TypeOf (frm) Is DialogBase AndAlso Not frm.DialogResult = DialogResult.OK Then
            DirectCast(frm, DialogBase).Dirty = True
        End If
    End Sub

End Class
