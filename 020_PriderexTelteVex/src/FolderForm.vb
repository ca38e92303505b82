' Builds and drives a navigation tree for the scheduling views. Fill rebuilds the tree under one
' root node each time the form is shown: it loads calendar folders, calendars and several group
' lists from database commands, and adds fixed category nodes depending on configuration.
' Selecting a node, by mouse or through SelectNode, runs the AfterSelect handler, which turns the
' node into a key, tag, text and image and raises ItemClick; the context menu raises ItemAdd in a
' similar way. Image index 16 marks folder nodes, and the handlers use it to report folders, and
' calendars inside folders, under the key Kalender. FocusControl lets a listener move focus to
' another control after a selection.
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Config

Public Class FolderForm : Inherits FormBase

#Region "Fields"

    ''' <summary>
    ''' Control that receives focus after a selection or when the tree gains focus; the GotFocus
    ''' handler clears it after one redirect, and the AfterSelect handler clears it before raising
    ''' ItemClick.
    ''' </summary>
    Private m_FocusControl As System.Windows.Forms.Control
    ''' <summary>
    ''' Node under the pointer at the last mouse-down, or Nothing when the press was on empty space;
    ''' both context menu handlers act on this node rather than on the selected one.
    ''' </summary>
    Private m_NodeMouse As TreeNode
    ''' <summary>
    ''' Root node. Its text is read from StandardName once, when the form is constructed, so the
    ''' getter's database query runs during construction, and later changes to StandardName do not
    ''' rename this node.
    ''' </summary>
    Private m_NodeHeute As New TreeNode(StandardName, 0, 0)
    ''' <summary>
    ''' Category nodes live for the form's lifetime and are re-added by each Fill; the second and
    ''' third constructor arguments are the image and selected image indexes into the form's image
    ''' list.
    ''' </summary>
    Private m_NodeKalender As New TreeNode("Kalender", 1, 1)
    Private m_NodeTermin As New TreeNode("Termine", 2, 2)
    Private m_NodeSerie As New TreeNode("Serien", 14, 14)
    ''' <summary>
    ''' The captions of this node and of the Patient, Kategorie and Leistungsgruppe nodes come from
    ''' configuration; the AfterSelect handler maps them to the fixed keys Verordnungen, Patienten,
    ''' Kategorien and Leistungsgruppen, which SelectNode expects.
    ''' </summary>
    Private m_NodeAuftrag As New TreeNode(Config.Config.Auftrag.P1, 3, 3)
    Private m_NodePatient As New TreeNode(Config.Config.Patient.P1, 4, 4)
    Private m_NodeGruppe As New TreeNode("Gruppen", 13, 13)
    Private m_NodeKategorie As New TreeNode(Config.Config.Kategorie.P1, 15, 15)
    Private m_NodeMitarbeiter As New TreeNode("Mitarbeiter", 5, 5)
    Private m_NodeRaum As New TreeNode("Räume", 6, 6)
    Private m_NodeRaumgruppe As New TreeNode("Raumgruppen", 17, 17)
    Private m_NodeGeraet As New TreeNode("Geräte", 7, 7)
    Private m_NodeGeraetegruppe As New TreeNode("Gerätegruppen", 18, 18)
    Private m_NodeBerufsgruppe As New TreeNode("Berufsgruppen", 8, 8)
    Private m_NodeQualifikation As New TreeNode("Qualifikationen", 9, 9)
    Private m_NodeLeistung As New TreeNode("Leistungen", 10, 10)
    Private m_NodeLeistungsgruppe As New TreeNode(Config.Config.Leistungsgruppe.P1, 11, 11)
    Private m_NodeTarif As New TreeNode("Tarife", 12, 12)
    ''' <summary>
    ''' Cache behind StandardName; empty means not yet read or nothing found.
    ''' </summary>
    Private m_StandardName As String = ""

#End Region

#Region "Properties"

    Public Property FocusControl() As System.Windows.Forms.Control
        Get
            Return Me.m_FocusControl
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            Me.m_FocusControl = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the name of the active system calendar from ST_KALENDER and caches it. When no row or
    ''' an empty name comes back, the cache stays empty, so every later read queries again, and
    ''' Tagesansicht is returned instead.
    ''' </summary>
    Public Property StandardName() As String
        Get
            If m_StandardName = "" Then
                Dim dbc As New DbCommand("SELECT TOP 1 KAL_NAME FROM ST_KALENDER WHERE KAL_SYSTEM = 1 AND KAL_STATUS = 'A'")
                m_StandardName = DataConvert.ReadString(dbc.ExecuteScalar)
            End If
            If m_StandardName > "" Then
                Return m_StandardName
            Else
                Return "Tagesansicht"
            End If
        End Get
        Set(ByVal Value As String)
            m_StandardName = Value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Expands the node and then each descendant depth-first, by recursion over Nodes.
    ''' </summary>
    Public Sub ExpandAllNodes(ByVal node As TreeNode)
        node.Expand()
        For Each subNode As TreeNode In node.Nodes
            ExpandAllNodes(subNode)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from the same node objects. The root and the nodes with loaded
    ''' children are emptied first and then filled again, so repeated calls replace the lists rather
    ''' than extend them. The order of the Add calls below is the order in which the nodes are shown
    ''' under the root.
    ''' </summary>
    Public Overrides Sub Fill()
        Me.trvOrdnerliste.Nodes.Clear()

        'Eintrag Heute
        Me.m_NodeHeute.Nodes.Clear()
        Me.trvOrdnerliste.Nodes.Add(Me.m_NodeHeute)

        'Ordner füllen
        Me.m_NodeKalender.Nodes.Clear()
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeKalender)
        ' Maps each folder name to its node so that calendars can be placed under it;
        ' Hashtable.Add throws on a repeated key, so folder names must come back unique.
        Dim lst As New Hashtable
        Me.dtsOrdner.Clear()
        Me.dbcOrdner.Fill(Me.dtsOrdner.DataSet)
        If Not Me.dbcOrdner.HasErrors AndAlso Me.dtsOrdner.Rows.Count > 0 Then
            For Each dtr As DataRow In Me.dtsOrdner.Rows
                Dim key As String = DataConvert.ReadString(dtr.Item("KAL_ORDNER"))
                Dim node As New TreeNode(key, 16, 16)
                Me.m_NodeKalender.Nodes.Add(node)
                lst.Add(key, node)
            Next
        End If

        'Kalender füllen
        Me.dtsKalender.Clear()
        ' Each list query here and below receives the current user name and login time from the
        ' shared connection before it is filled.
        Me.dbcKalender.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        Me.dbcKalender.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        Me.dbcKalender.Fill(Me.dtsKalender.DataSet)
        If Not Me.dbcKalender.HasErrors Then
            For Each dtr As DataRow In dtsKalender.Rows
                ' System calendars are left out of the list; the root node's text comes from the
                ' system calendar that StandardName reads.
                If Not DataConvert.ReadBoolean(dtr.Item("KAL_SYSTEM")) Then
                    Dim nodeOrdner As String = DataConvert.ReadString(dtr.Item("KAL_ORDNER"))
                    ' Image 19 marks a calendar, and Tag holds KAL_ID, which FindKalenderNode and
                    ' ItemClick carry. Example: a row with name A, folder X and id 7 ends up under
                    ' folder node X, and clicking it raises ItemClick with key Kalender, tag 7,
                    ' text A and the image at index 19.
                    Dim nodeKalender As New TreeNode(CStr(dtr.Item("KAL_NAME")), 19, 19)
                    nodeKalender.Tag = dtr.Item("KAL_ID")
                    If nodeOrdner > "" AndAlso lst.ContainsKey(nodeOrdner) Then
                        ' A calendar whose folder is not among the rows loaded above goes
                        ' directly under the Kalender node, because lst returns Nothing for an
                        ' unknown key. If the folder query failed, lst is empty.
                        CType(lst(nodeOrdner), TreeNode).Nodes.Add(nodeKalender)
                    Else
                        Me.m_NodeKalender.Nodes.Add(nodeKalender)
                    End If
                End If
            Next
        End If

        'Termine hinzufügen
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeTermin)
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeSerie)
        ' Optional nodes: Verordnungen depends on Auftrag.Visible. In Express mode, Gruppen,
        ' Raumgruppen, Gerätegruppen and Leistungsgruppen are left out. Tarife needs the default
        ' XML interface to be active and either non-Express mode or Schnittstelle.
        If Config.Config.Auftrag.Visible Then
            Me.m_NodeHeute.Nodes.Add(Me.m_NodeAuftrag)
        End If
        Me.m_NodeHeute.Nodes.Add(Me.m_NodePatient)
        If Not Config.Config.Express Then
            'Gruppen füllen
            Me.m_NodeGruppe.Nodes.Clear()
            Me.m_NodeHeute.Nodes.Add(Me.m_NodeGruppe)
            Me.dtsGruppe.Clear()
            Me.dbcGruppe.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
            Me.dbcGruppe.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
            Me.dbcGruppe.Fill(Me.dtsGruppe.DataSet)
            If Not Me.dbcGruppe.HasErrors Then
                For Each dtr As DataRow In Me.dtsGruppe.Rows
                    ' Group entries reuse the parent's image indexes, so they never carry the
                    ' folder index 16, and the handlers report them with the parent's text as key.
                    Dim node As New TreeNode(CStr(dtr.Item("GRU_NAME")), Me.m_NodeGruppe.ImageIndex, Me.m_NodeGruppe.SelectedImageIndex)
                    node.Tag = dtr.Item("GRU_ID")
                    Me.m_NodeGruppe.Nodes.Add(node)
                Next
            End If
        End If
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeKategorie)
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeMitarbeiter)
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeRaum)
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeGeraet)
        'Berufsgruppen hinzufügen
        Me.m_NodeBerufsgruppe.Nodes.Clear()
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeBerufsgruppe)
        Me.dtsBerufsgruppe.Clear()
        Me.dbcBerufsgruppe.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
        Me.dbcBerufsgruppe.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
        Me.dbcBerufsgruppe.Fill(Me.dtsBerufsgruppe.DataSet)
        If Not Me.dbcBerufsgruppe.HasErrors Then
            For Each dtr As DataRow In Me.dtsBerufsgruppe.Rows
                Dim node As New TreeNode(CStr(dtr.Item("BER_NAME")), Me.m_NodeBerufsgruppe.ImageIndex, Me.m_NodeBerufsgruppe.SelectedImageIndex)
                node.Tag = dtr.Item("BER_ID")
                Me.m_NodeBerufsgruppe.Nodes.Add(node)
            Next
        End If
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeQualifikation)
        If Not Config.Config.Express Then
            'Raumgruppen hinzufügen
            Me.m_NodeRaumgruppe.Nodes.Clear()
            Me.m_NodeHeute.Nodes.Add(Me.m_NodeRaumgruppe)
            Me.dtsRaumgruppe.Clear()
            Me.dbcRaumgruppe.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
            Me.dbcRaumgruppe.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
            Me.dbcRaumgruppe.Fill(Me.dtsRaumgruppe.DataSet)
            If Not Me.dbcRaumgruppe.HasErrors Then
                For Each dtr As DataRow In Me.dtsRaumgruppe.Rows
                    Dim node As New TreeNode(CStr(dtr.Item("RGR_NAME")), Me.m_NodeRaumgruppe.ImageIndex, Me.m_NodeRaumgruppe.SelectedImageIndex)
                    node.Tag = dtr.Item("RGR_ID")
                    Me.m_NodeRaumgruppe.Nodes.Add(node)
                Next
            End If

            'Gerätegruppen hinzufügen
            Me.m_NodeGeraetegruppe.Nodes.Clear()
            Me.m_NodeHeute.Nodes.Add(Me.m_NodeGeraetegruppe)
            Me.dtsGeraetegruppe.Clear()
            Me.dbcGeraetegruppe.GetParameter("@ben_kurz").Value = Priderex.Common.DbConnection.UserName
            Me.dbcGeraetegruppe.GetParameter("@anm_zeit").ValueObject = Priderex.Common.DbConnection.LoginTime
            Me.dbcGeraetegruppe.Fill(Me.dtsGeraetegruppe.DataSet)
            If Not Me.dbcGeraetegruppe.HasErrors Then
                For Each dtr As DataRow In Me.dtsGeraetegruppe.Rows
                    Dim node As New TreeNode(CStr(dtr.Item("GGR_NAME")), Me.m_NodeGeraetegruppe.ImageIndex, Me.m_NodeGeraetegruppe.SelectedImageIndex)
                    node.Tag = dtr.Item("GGR_ID")
                    Me.m_NodeGeraetegruppe.Nodes.Add(node)
                Next
            End If
        End If
        Me.m_NodeHeute.Nodes.Add(Me.m_NodeLeistung)
        If Not Config.Config.Express Then
            Me.m_NodeHeute.Nodes.Add(Me.m_NodeLeistungsgruppe)
        End If
        If XmlInterface.Active("default") Then
            If Not Config.Config.Express OrElse Config.Config.Schnittstelle Then
                Me.m_NodeHeute.Nodes.Add(Me.m_NodeTarif)
            End If
        End If

        ' Only the root is expanded here; ExpandAllNodes opens deeper levels.
        Me.m_NodeHeute.Expand()
    End Sub

    ''' <summary>
    ''' Searches depth-first below parent for the first node whose Tag text equals the text of tag.
    ''' On a hit it scrolls to the node and selects it, which raises AfterSelect and so ItemClick,
    ''' and returns True. tag must not be Nothing, since its ToString is called; nodes without a Tag
    ''' are not matched but their children are still searched.
    ''' </summary>
    Public Function FindKalenderNode(ByVal parent As TreeNode, ByVal tag As Object) As Boolean
        For Each node As TreeNode In parent.Nodes
            If Not node.Tag Is Nothing AndAlso node.Tag.ToString = tag.ToString Then
                node.EnsureVisible()
                Me.trvOrdnerliste.SelectedNode = node
                Return True
            Else
                If FindKalenderNode(node, tag) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Selecting the root raises ItemClick with the root's text as key.
    ''' </summary>
    Public Sub SelectHeute()
        Me.m_NodeHeute.EnsureVisible()
        Me.trvOrdnerliste.SelectedNode = Me.m_NodeHeute
    End Sub

    ''' <summary>
    ''' With a tag, looks up an entry inside the calendar tree or one of four group nodes by
    ''' comparing Tag text; without a tag, selects the category node for key. Keys match the ones
    ''' ItemClick raises, so a key and tag received from ItemClick select the same node again. Any
    ''' exception inside is caught and ignored, leaving the selection as it was at that point.
    ''' </summary>
    Public Sub SelectNode(ByVal key As String, Optional ByVal tag As Object = Nothing)
        Try
            If Not tag Is Nothing Then
                Select Case key
                    Case "Kalender"
                        ' A calendar id that is not found falls back to the root; for the group
                        ' keys an unknown tag changes nothing, and any other key given with a tag
                        ' does nothing.
                        If Not Me.FindKalenderNode(Me.m_NodeKalender, tag) Then
                            m_NodeHeute.EnsureVisible()
                            trvOrdnerliste.SelectedNode = m_NodeHeute
                        End If
                    Case "Berufsgruppen"
                        For Each node As TreeNode In Me.m_NodeBerufsgruppe.Nodes
                            If node.Tag.ToString = tag.ToString Then
                                node.EnsureVisible()
                                Me.trvOrdnerliste.SelectedNode = node
                                Exit For
                            End If
                        Next
                    Case "Raumgruppen"
                        For Each node As TreeNode In Me.m_NodeRaumgruppe.Nodes
                            If node.Tag.ToString = tag.ToString Then
                                node.EnsureVisible()
                                Me.trvOrdnerliste.SelectedNode = node
                                Exit For
                            End If
                        Next
                    Case "Gruppen"
                        For Each node As TreeNode In Me.m_NodeGruppe.Nodes
                            If node.Tag.ToString = tag.ToString Then
                                node.EnsureVisible()
                                Me.trvOrdnerliste.SelectedNode = node
                                Exit For
                            End If
                        Next
                    Case "Gerätegruppen"
                        For Each node As TreeNode In Me.m_NodeGeraetegruppe.Nodes
                            If node.Tag.ToString = tag.ToString Then
                                node.EnsureVisible()
                                Me.trvOrdnerliste.SelectedNode = node
                                Exit For
                            End If
                        Next
                End Select
            Else
                ' Clearing first makes the assignment below a change of selection even when the
                ' target was already selected, and leaves nothing selected when key matches no
                ' case.
                Me.trvOrdnerliste.SelectedNode = Nothing
                Select Case key
                    ' Checked first, so a key equal to the current StandardName selects the root
                    ' even if it also equals a later case label.
                    Case StandardName
                        m_NodeHeute.EnsureVisible()
                        trvOrdnerliste.SelectedNode = m_NodeHeute
                    Case "Kalender"
                        m_NodeKalender.EnsureVisible()
                        trvOrdnerliste.SelectedNode = m_NodeKalender

                    Case "Termine"
                        Me.m_NodeTermin.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeTermin
                    Case "Serien"
                        Me.m_NodeSerie.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeSerie
                    Case "Verordnungen"
                        Me.m_NodeAuftrag.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeAuftrag
                    Case "Patienten"
                        Me.m_NodePatient.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodePatient
                    Case "Gruppen"
                        Me.m_NodeGruppe.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeGruppe
                    Case "Kategorien"
                        Me.m_NodeKategorie.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeKategorie
                    Case "Mitarbeiter"
                        Me.m_NodeMitarbeiter.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeMitarbeiter
                    Case "Geräte"
                        Me.m_NodeGeraet.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeGeraet
                    Case "Berufsgruppen"
                        Me.m_NodeBerufsgruppe.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeBerufsgruppe
                    Case "Qualifikationen"
                        Me.m_NodeQualifikation.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeQualifikation
                    Case "Räume"
                        Me.m_NodeRaum.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeRaum
                    Case "Raumgruppen"
                        Me.m_NodeRaumgruppe.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeRaumgruppe
                    Case "Gerätegruppen"
                        Me.m_NodeGeraetegruppe.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeGeraetegruppe
                    Case "Leistungen"
                        Me.m_NodeLeistung.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeLeistung
                    Case "Leistungsgruppen"
                        Me.m_NodeLeistungsgruppe.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeLeistungsgruppe
                    Case "Tarife"
                        Me.m_NodeTarif.EnsureVisible()
                        Me.trvOrdnerliste.SelectedNode = Me.m_NodeTarif
                End Select
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree before every show, so the calendar and group lists reflect the database at
    ''' that moment.
    ''' </summary>
    Public Overrides Sub Show(Optional ByVal doCustomize As Boolean = True)
        Fill()

        MyBase.Show(doCustomize)
    End Sub

#End Region

#Region "Events"

#Region "EventArgs"

    ''' <summary>
    ''' CloseClick follows the close button. ItemAdd and ItemClick pass a key, an optional tag
    ''' holding a calendar or group id, and the node text; ItemClick also passes the node's image.
    ''' </summary>
    Public Event CloseClick()
    Public Event ItemAdd(ByVal key As String, ByVal tag As Object, ByVal text As String)
    Public Event ItemClick(ByVal key As String, ByVal tag As Object, ByVal text As String, ByVal image As System.Drawing.Image)

#End Region

    ''' <summary>
    ''' Offers the right-clicked node through ItemAdd; folder nodes are refused with a message.
    ''' Unlike the select handler, this handler passes the node text as shown, without mapping
    ''' configured captions to fixed keys.
    ''' </summary>
    Private Sub ContextMenuAddHandler(ByVal sender As Object, ByVal e As EventArgs) Handles menTreeviewAdd.Click
        If Not Me.m_NodeMouse Is Nothing Then
            If Me.m_NodeMouse.ImageIndex = 16 Then
                MessageBox.Show("Ein Ordner kann nicht zur Schnellzugriffsleiste hinzugefügt werden.", "Schnellzugriffsleiste", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Entries with a parent and a tag are reported under their parent's text, or under
                ' Kalender when the parent is a folder; the root and the category nodes are sent
                ' with their own text as key and no tag.
                If Not Me.m_NodeMouse.Parent Is Nothing AndAlso Not Me.m_NodeMouse.Tag Is Nothing Then
                    If Me.m_NodeMouse.Parent.ImageIndex = 16 Then
                        RaiseEvent ItemAdd("Kalender", Me.m_NodeMouse.Tag, Me.m_NodeMouse.Text)
                    Else
                        RaiseEvent ItemAdd(Me.m_NodeMouse.Parent.Text, Me.m_NodeMouse.Tag, Me.m_NodeMouse.Text)
                    End If
                Else
                    RaiseEvent ItemAdd(Me.m_NodeMouse.Text, Nothing, Me.m_NodeMouse.Text)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the right-clicked node, which raises AfterSelect and, through it, ItemClick.
    ''' </summary>
    Private Sub ContextMenuOpenHandler(ByVal sender As Object, ByVal e As EventArgs) Handles menTreeviewOpen.Click
        If Not Me.m_NodeMouse Is Nothing Then
            Me.m_NodeMouse.EnsureVisible()
            Me.trvOrdnerliste.SelectedNode = Me.m_NodeMouse
        End If
    End Sub

    Private Sub TreeviewCloseHandler(ByVal sender As Object, ByVal e As EventArgs) Handles btnTreeviewClose.Click
        RaiseEvent CloseClick()
    End Sub

    ''' <summary>
    ''' One-shot redirect: focus landing on the tree is passed to FocusControl, which is then
    ''' cleared.
    ''' </summary>
    Private Sub TreeviewGotFocusHandler(ByVal sender As Object, ByVal e As EventArgs) Handles trvOrdnerliste.GotFocus
        If Not Me.FocusControl Is Nothing Then
            Me.FocusControl.Focus()
            Me.FocusControl = Nothing
        End If
    End Sub

    Private Sub TreeviewMouseDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvOrdnerliste.MouseDown
        ' GetNodeAt returns Nothing when the press is on empty space, which disables both context
        ' menu actions.
        Me.m_NodeMouse = Me.trvOrdnerliste.GetNodeAt(e.X, e.Y)
    End Sub

    Private Sub TreeviewSelectHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvOrdnerliste.AfterSelect
        ' Cleared before ItemClick so that a listener can set a new FocusControl during the event;
        ' the check at the end then focuses it.
        Me.FocusControl = Nothing

        Dim ename As String = e.Node.Text
        ' Folder nodes report as Kalender, so selecting a folder looks to listeners like selecting
        ' the Kalender node; configured captions are then turned into fixed keys.
        If e.Node.ImageIndex = 16 Then
            ename = "Kalender"
        End If
        Select Case ename
            Case Config.Config.Auftrag.P1
                ename = "Verordnungen"
            Case Config.Config.Kategorie.P1
                ename = "Kategorien"
            Case Config.Config.Leistungsgruppe.P1
                ename = "Leistungsgruppen"
            Case Config.Config.Patient.P1
                ename = "Patienten"
        End Select

        ' Entries with a parent and a tag are calendars or group entries: the key is the parent's
        ' text, or Kalender when the parent is a folder, and the tag carries the id. Other nodes
        ' use the mapped name as both key and text; the root's key is its own text, which
        ' SelectNode matches through StandardName.
        If Not e.Node.Parent Is Nothing AndAlso Not e.Node.Tag Is Nothing Then
            If e.Node.Parent.ImageIndex = 16 Then
                RaiseEvent ItemClick("Kalender", e.Node.Tag, ename, Me.imlFolderForm.Images(e.Node.ImageIndex))
            Else
                RaiseEvent ItemClick(e.Node.Parent.Text, e.Node.Tag, ename, Me.imlFolderForm.Images(e.Node.ImageIndex))
            End If
        Else
            RaiseEvent ItemClick(ename, Nothing, ename, Me.imlFolderForm.Images(e.Node.ImageIndex))
        End If

        ' FocusControl is left set, so the next time the tree gets focus the GotFocus handler
        ' redirects once more before clearing it.
        If Not Me.FocusControl Is Nothing Then
            Me.FocusControl.Focus()
        End If
    End Sub

#End Region

End Class
