' Link label that opens a form supplied by its handler and passes a value between a bound control
' on the calling form and that form. A click raises GetForm to get the target, places the target
' at the calling form's centre, sends in the bound control's value through SetValue, and shows the
' target modally. On OK, the bound control is refilled and reselected from the target's IdValue
' and then focused, and ValueChanged is raised. AfterClick follows whenever a target was supplied.
Imports Priderex.Common
Imports System.ComponentModel

Public Class FormLink
    Inherits System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Visited links keep the same colour as unvisited ones, so the link's appearance does not
    ''' change after use.
    ''' </summary>
    Public Sub New()
        Me.Height = 13
        Me.LinkColor = Color.Blue
        Me.VisitedLinkColor = Color.Blue
    End Sub

    ''' <summary>
    ''' The control bound to this link. When it is Nothing, no value is passed in either direction.
    ''' </summary>
    Private m_Control As System.Windows.Forms.Control
    <DefaultValue(GetType(System.Windows.Forms.Control), "")> _
    Property Control() As System.Windows.Forms.Control
        Get
            Return m_Control
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            m_Control = Value
        End Set
    End Property

    ''' <summary>
    ''' The last target form obtained from GetForm. It is set only by a click that received a form.
    ''' </summary>
    Private m_Form As FormBase
    ReadOnly Property Form() As FormBase
        Get
            Return m_Form
        End Get
    End Property

    ''' <summary>
    ''' Combo boxes send their key to IdValue. A TextBox sends its text as locator text, but only
    ''' when the target is a GridBase. Other combinations pass nothing.
    ''' </summary>
    Protected Overridable Sub SetValue(ByVal targetForm As FormBase)
        If TypeOf Control Is DbComboBox Then
            targetForm.IdValue = CType(Control, DbComboBox).SelectedValue
        ElseIf TypeOf Control Is DbMultiColumnCombo Then
            targetForm.IdValue = CType(Control, DbMultiColumnCombo).Value
        ElseIf TypeOf Control Is TextBox AndAlso TypeOf targetForm Is GridBase Then
            CType(targetForm, GridBase).LocatorText = CType(Control, TextBox).Text
        End If
    End Sub

    Event AfterClick()
    ''' <summary>
    ''' Handlers assign the form to open to the ByRef argument. If none does, the click does nothing
    ''' beyond the base behaviour.
    ''' </summary>
    Event GetForm(ByRef form As FormBase)
    Event ValueChanged(ByVal value As Object)

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        Dim targetForm As FormBase = Nothing

        RaiseEvent GetForm(targetForm)
        If targetForm IsNot Nothing Then
            Me.m_Form = targetForm
            ' The target's top-left corner is placed at the calling form's centre.
            ' FormBase.ShowDialog then shifts it back inside the working area if it would
            ' overflow.
            If TypeOf Me.FindForm Is FormBase Then
                targetForm.StartPosition = FormStartPosition.Manual
                targetForm.Location = CType(Me.FindForm, FormBase).GetCenter()
            End If
            If TypeOf targetForm Is GridBase Then
                CType(targetForm, GridBase).Caller = Me.FindForm
            End If
            If TypeOf targetForm Is DialogBase Then
                CType(targetForm, DialogBase).InsertMode = True
            End If
            If Me.Control IsNot Nothing Then
                SetValue(targetForm)
            End If
            If targetForm.ShowDialog = DialogResult.OK Then
                If Me.Control IsNot Nothing Then
                    ' After a DialogBase closes with OK, the combo is refilled before selection so
                    ' that a newly inserted record can be selected.
                    If TypeOf targetForm Is DialogBase Then
                        If TypeOf Me.Control Is DbComboBox Then
                            CType(Me.Control, DbComboBox).Fill()
                        ElseIf TypeOf Me.Control Is DbMultiColumnCombo Then
                            CType(Me.Control, DbMultiColumnCombo).Fill()
                        End If
                    End If
                    If TypeOf Me.Control Is DbComboBox Then
                        CType(Me.Control, DbComboBox).SelectedValue = targetForm.IdValue
                        ' When the displayed text equals the key's string form (for example key 42
                        ' showing "42"), the combo is refilled and the key selected again.
                        If targetForm.IdValue.ToString = CType(Me.Control, DbComboBox).Text Then
                            CType(Me.Control, DbComboBox).Fill()
                            CType(Me.Control, DbComboBox).SelectedValue = targetForm.IdValue
                        End If
                    ElseIf TypeOf Me.Control Is DbMultiColumnCombo Then
                        CType(Me.Control, DbMultiColumnCombo).Value = targetForm.IdValue
                        If targetForm.IdValue.ToString = CType(Me.Control, DbMultiColumnCombo).Text Then
                            CType(Me.Control, DbMultiColumnCombo).Fill()
                            CType(Me.Control, DbMultiColumnCombo).Value = targetForm.IdValue
                        End If
                    ElseIf TypeOf Me.Control Is TextBox AndAlso TypeOf targetForm Is GridBase Then
                        ' The TextBox receives the grid's current value from its TextMember
                        ' column.
                        CType(Me.Control, TextBox).Text = CType(targetForm, GridBase).GridControl.GetValue(CType(targetForm, GridBase).GridControl.TextMember).ToString
                    End If
                    ControlBase.ActivateTabPage(Me.Control)
                    Me.Control.Focus()
                End If
                ' Raised on OK even when no control is bound. It carries the target's IdValue.
                RaiseEvent ValueChanged(targetForm.IdValue)
            End If
            RaiseEvent AfterClick()
        End If
    End Sub
End Class
