' Extends a timeline control with simpler click handling. A double-click on exactly one selected
' entry raises NameHeaderClicked for a group row, which is expanded first, or ItemClicked for an
' item. A right mouse press replaces the selection with whatever lies under the pointer, so later
' handlers act on the clicked object. GetSelection exposes the first selected object.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Windows.Forms
Imports Janus.Windows.TimeLine

Public Class TimelineBase
    Inherits TimeLine

#Region "Delegates"
    Public Delegate Sub NameHeaderClickedEventHandler(sender As Object, e As EventArgs, GroupRow As TimeLineGroupRow)
    Public Delegate Sub ItemClickedEventHandler(sender As Object, e As EventArgs, Item As TimeLineItem)

#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns Nothing when nothing is selected, otherwise only the first selected object.
    ''' </summary>
    Public Function GetSelection() As ITimeLineObject
        Dim item As ITimeLineObject = Nothing
        If SelectedItems.Count > 0 Then
            item = SelectedItems(0)
        End If
        Return item
    End Function

    Private Sub TimelineDoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        ' Multiple or empty selections raise nothing.
        If SelectedItems.Count = 1 Then
            ' The casts treat ItemType 0 as a group row and 1 as an item, and other values are
            ' ignored.
            If SelectedItems(0).ItemType = 0 Then
                Dim GroupRow As TimeLineGroupRow = DirectCast(SelectedItems(0), TimeLineGroupRow)
                ' A double-click only expands a group row and never collapses it.
                If Not GroupRow.Expanded Then
                    GroupRow.Expanded = True
                End If

                ' The original sender and event arguments are passed on with the group row.
                RaiseEvent NameHeaderClicked(sender, e, GroupRow)

            ElseIf SelectedItems(0).ItemType = 1 Then
                RaiseEvent ItemClicked(sender, e, DirectCast(SelectedItems(0), TimeLineItem))
            End If
        End If
    End Sub

    Public Event NameHeaderClicked As NameHeaderClickedEventHandler
    Public Event ItemClicked As ItemClickedEventHandler

    Private Sub RightClickHandler(sender As Object, m As MouseEventArgs) Handles Me.MouseDown
        ' Only the right button changes the selection, and left clicks keep the control's own
        ' behaviour.
        If m.Button = MouseButtons.Right Then
            Dim p As New Point(m.X, m.Y)

            Dim zone As TimeLineArea = HitTest(p)
            If zone = TimeLineArea.GroupHeader Then
                Dim GroupRow As TimeLineGroupRow = GetGroupRowAt(p)
                SelectedItems.Clear()
                SelectedItems.Add(GroupRow)
            ElseIf zone = TimeLineArea.Item Then
                Dim t As TimeLineItem = GetItemAt(p)
                SelectedItems.Clear()
                SelectedItems.Add(t)
            Else
                ' A right press over any other area clears the selection.
                SelectedItems.Clear()
            End If
        End If
    End Sub

End Class
