' Runs the main MDI window, which holds a tree of stations, one playlist child per opened station,
' a record-list child, a volume-control window embedded in Panel1, and an embedded media player
' that plays whatever stream a child or the tree's context menu passes to StartPlaying. Children
' are tied back to the tree through their TNode and their station's display name. The parent wires
' each child's events when it creates the child: start playback, pop up station info, lower the
' open count, and add a recording to the catalogue. Recordings go into eDom, the record catalogue
' loaded in the constructor. CloseOpe saves eDom together with CNOpe.XmlDoc, the window geometry
' and the settings after the form has closed. Each change of active child re-merges menus and
' toolbars and reselects that child's tree node.
Imports Bradanex.Com.Net
Imports Bradanex.Util
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml

Namespace Bradanex.CastaNet
Public Class CNParentForm
    Inherits Form

    ''' <summary>
    ''' Created on first use by DispFindForm and only hidden after that, so later calls reuse the
    ''' same form and its DoFind handler is attached once.
    ''' </summary>
    Private eFf As CNFindForm
    ''' <summary>
    ''' Created on the first RsvRec and kept for the life of the parent. FormClosing checks its grid
    ''' rows, and CloseOpe saves it unless it has been disposed.
    ''' </summary>
    Private eRrf As CNRsvRecForm

    ''' <summary>
    ''' Open playlist children: OpenChildForm raises it and each child's decrement event lowers it.
    ''' SetVisibleToTsItems reads it to show the reservation items while the record list is active.
    ''' </summary>
    Private ePlayListFormNum As Integer = 0
    ''' <summary>
    ''' Open record-list children: DispRecList raises it and the record list's decrement event
    ''' lowers it.
    ''' </summary>
    Private eRecListFormNum As Integer = 0

    ''' <summary>
    ''' Record catalogue with a reclist root and one rec element per recording. GetRecCatalogDom
    ''' fills it, AddAvFiToRecCatalogDom appends to it, the record list shows it and CloseOpe saves
    ''' it.
    ''' </summary>
    Private eDom As New XmlDocument

    ''' <summary>
    ''' Tree roots set by SetStationList. CNComStation stations go under the TSV root and all other
    ''' stations under this one. The handlers decide what to offer by comparing a node or its Parent
    ''' with these references, not with node texts.
    ''' </summary>
    Private eTNodeFromDll As TreeNode
    ''' <summary>
    ''' Only stations under this root can be deleted, and the station settings item is hidden for
    ''' them.
    ''' </summary>
    Private eTNodeFromTsv As TreeNode
    ''' <summary>
    ''' Set by a right-click that changes the selection, so that the AfterSelect which follows opens
    ''' nothing. That AfterSelect clears it.
    ''' </summary>
    Private eTvwRightMouseUp As Boolean

    ''' <summary>
    ''' The order matters. SetControls sizes the form from the saved settings. SetVolCtrl sets
    ''' Panel1.Tag only when embedding succeeds, and Load then reads the Tag to decide whether the
    ''' lower-left pane shows. The tree and eDom are built before any child can exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Mono raises no MdiChildActivate when the last child closes; the MDI area's ControlRemoved
        ' gives the parent that turn.
        AddHandler Controls.OfType(Of MdiClient)().First().ControlRemoved, AddressOf CNParentForm_MdiChildActivate

        SetControls()
        SetVolCtrl(Nothing)
        SetStationList()

        GetRecCatalogDom()
    End Sub

    ''' <summary>
    ''' Restores the pane sizes that SaveFormInfo stored.
    ''' </summary>
    Private Sub CNParentForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        eTvw_Stations.Width = CNInit.Disp_UpperLeftPaneWidth
        SplitContainer1.Height = CNInit.Disp_LowerPaneHeight

        Dim slrPnlWidth As Integer
        ' Panel1.Tag is Nothing when the volume control could not be embedded. In that case the
        ' panel is hidden and the splitter distance is set to 0.
        If Panel1.Tag Is Nothing Then
            Panel1.Visible = False
            slrPnlWidth = 0
        Else
            slrPnlWidth = CNInit.Disp_LowerLeftPaneWidth
        End If
        SplitContainer1.SplitterDistance = slrPnlWidth
    End Sub

    Private Sub eTsMi_File_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_File_Quit.Click
        Me.Close()
    End Sub

    Private Sub eTsMi_Stn_Reg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Stn_Reg.Click, eTsMi_Tvw_Stations_Reg.Click
        RegNewStation()
    End Sub

    Private Sub eTsMi_Rec_RsvRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Rec_RsvRec.Click
        RsvRec()
    End Sub

    Private Sub eTsItm_Rec_RecList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Rec_RecList.Click, eTsMi_Rec_RecList.Click
        DispRecList()
    End Sub

    Private Sub eTsItm_Edit_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Edit_Find.Click, eTsMi_Edit_Find.Click
        DispFindForm()
    End Sub

    Private Sub eTsItm_Rsv_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Rsv_List.Click, eTsMi_Rsv_List.Click
        DispRsvList()
    End Sub

    ''' <summary>
    ''' Offers the station settings item only when the active child is a playlist form, and stores
    ''' that child in the item's Tag for the click handler. For stations under the TSV root the item
    ''' is hidden again.
    ''' </summary>
    Private Sub eTsMi_Set_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles eTsMi_Set.DropDownOpened
        Dim cf As CNChildForm = TryCast(Me.ActiveMdiChild, CNChildForm)
        If cf IsNot Nothing Then
            eTsMi_Set_Stations.Tag = cf
            eTsMi_Set_Stations.Text = cf.Ope.Station.DispName & " 設定(&S)"
        End If
        eTsMi_Set_Stations.Visible = cf IsNot Nothing

        If cf IsNot Nothing Then
            If cf.TNode.Parent Is eTNodeFromTsv Then
                eTsMi_Set_Stations.Visible = False
            End If
        End If
    End Sub

    Private Sub eTsMi_Set_App_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Set_App.Click
        SetApp()
    End Sub

    Private Sub eTsMi_Set_Ope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Set_Ope.Click
        SetOpe()
    End Sub

    ''' <summary>
    ''' Reads the child that the drop-down handler stored; the item is visible only after that
    ''' handler set it.
    ''' </summary>
    Private Sub eTsMi_Set_Stations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Set_Stations.Click
        Dim cf As CNChildForm = CType(eTsMi_Set_Stations.Tag, CNChildForm)
        SetStation(cf)
    End Sub

    ''' <summary>
    ''' The window menu is rebuilt each time it opens, so it lists the current children.
    ''' </summary>
    Private Sub eTsMi_Win_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Win.DropDownOpened
        AddWinTitleToWinMenu()
    End Sub

    ''' <summary>
    ''' Every sender carries its MdiLayout in Tag, set by SetControls. The toolbar has no
    ''' arrange-icons button.
    ''' </summary>
    Private Sub eTsItm_Win_Items_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTspBtn_Win_Cas.Click, eTspBtn_Win_Hor.Click, eTspBtn_Win_Ver.Click, eTsMi_Win_Arr.Click, eTsMi_Win_Cas.Click, eTsMi_Win_Hor.Click, eTsMi_Win_Ver.Click
        SetLayoutMdi(DirectCast(sender, ToolStripItem))
    End Sub

    Private Sub eTsMi_Win_Min_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eTsMi_Win_Min.Click
        SetAllChildFormsMin()
    End Sub

    ''' <summary>
    ''' AddWinTitleToWinMenu attaches this to each child entry at run time; the entry's Tag is the
    ''' child. Activate alone leaves a minimized child minimized, so the child is also restored.
    ''' </summary>
    Private Sub eTsMi_Win_CfItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim toBeActivatedCf As Form = CType(CType(sender, ToolStripItem).Tag, Form)
        toBeActivatedCf.Activate()
        If toBeActivatedCf.WindowState = FormWindowState.Minimized Then
            toBeActivatedCf.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub eTsMi_Help_Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eTsMi_Help_Version.Click
        DispVersionInfoBox()
    End Sub

    ''' <summary>
    ''' A right-click shows the context menu for the node under the pointer. Blank space and the DLL
    ''' root return early, so the menu never shows for them.
    ''' </summary>
    Private Sub eTvw_Stations_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles eTvw_Stations.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim selTNode As TreeNode = eTvw_Stations.GetNodeAt(e.Location)
            If selTNode Is Nothing OrElse selTNode Is eTNodeFromDll Then
                Return
            End If

            ' Selecting a node that is not yet selected fires AfterSelect, which would open the
            ' station. The flag makes that AfterSelect do nothing but clear itself.
            If Not selTNode.IsSelected Then
                eTvwRightMouseUp = True
                eTvw_Stations.SelectedNode = selTNode
            End If

            eCms_Tvw_Stations.Show(eTvw_Stations, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' A left-click or keyboard selection opens or activates the station's child. OpenChildForm
    ''' ignores root nodes.
    ''' </summary>
    Private Sub eTvw_Stations_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles eTvw_Stations.AfterSelect
        If eTvwRightMouseUp Then
            eTvwRightMouseUp = False
            Return
        End If
        OpenChildForm(e.Node)
    End Sub

    ''' <summary>
    ''' Shows items by node kind. The TSV root offers only registration. Stations under the DLL root
    ''' offer listen and close. Stations under the TSV root add delete. Close is enabled only while
    ''' that station's child is open.
    ''' </summary>
    Private Sub eCms_Tvw_Stations_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles eCms_Tvw_Stations.Opening
        Dim selTNode As TreeNode = eTvw_Stations.SelectedNode
        If selTNode.Parent Is Nothing Then
            If selTNode Is eTNodeFromTsv Then
                eTsMi_Tvw_Stations_Reg.Visible = True
                ToolStripMenuItem4.Visible = False
                eTsMi_Tvw_Stations_Listen.Visible = False
                ToolStripMenuItem5.Visible = False
                eTsMi_Tvw_Stations_Close.Visible = False
                ToolStripMenuItem6.Visible = False
                eTsMi_Tvw_Stations_Del.Visible = False
            End If
        Else
            If selTNode.Parent Is eTNodeFromDll Then
                eTsMi_Tvw_Stations_Reg.Visible = False
                ToolStripMenuItem4.Visible = False
                eTsMi_Tvw_Stations_Listen.Visible = True
                ToolStripMenuItem5.Visible = True
                eTsMi_Tvw_Stations_Close.Visible = True
                ToolStripMenuItem6.Visible = False
                eTsMi_Tvw_Stations_Del.Visible = False
            ElseIf selTNode.Parent Is eTNodeFromTsv Then
                eTsMi_Tvw_Stations_Reg.Visible = False
                ToolStripMenuItem4.Visible = False
                eTsMi_Tvw_Stations_Listen.Visible = True
                ToolStripMenuItem5.Visible = True
                eTsMi_Tvw_Stations_Close.Visible = True
                ToolStripMenuItem6.Visible = True
                eTsMi_Tvw_Stations_Del.Visible = True
            End If
            eTsMi_Tvw_Stations_Close.Enabled = GetOpenedChildForm(selTNode.Text) IsNot Nothing
        End If
    End Sub

    ''' <summary>
    ''' With no open child, the station's stream plays directly in the parent's player. Otherwise
    ''' the open child plays it itself.
    ''' </summary>
    Private Sub eTsMi_Tvw_Stations_Listen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eTsMi_Tvw_Stations_Listen.Click
        Dim selTNode As TreeNode = eTvw_Stations.SelectedNode
        Dim selDispName As String = selTNode.Text
        Dim ocf As CNChildForm = GetOpenedChildForm(selDispName)
        If ocf Is Nothing Then
            Dim stn As ICNStation = SelectStation(selDispName)
            Dim streamUrl As String = stn.StreamUrl
            If Not String.IsNullOrEmpty(streamUrl) Then
                ' Clears every child's play-button highlight and resets every station node's image
                ' to index 9. It then gives the chosen node index 0, which OpenChildForm checks so
                ' that a child opened later for this station highlights its play button.
                For Each icf As ICNChildForm In MdiChildren
                    icf.StartPlayBtn.BackColor = SystemColors.Control
                Next
                For Each rootTN As TreeNode In eTvw_Stations.Nodes
                    For Each tn As TreeNode In rootTN.Nodes
                        tn.ImageIndex = 9
                        tn.SelectedImageIndex = 9
                    Next
                Next
                selTNode.ImageIndex = 0
                selTNode.SelectedImageIndex = 0

                ' A leading @ is dropped before the player gets the URL. For example, "@abc"
                ' becomes "abc".
                If streamUrl.StartsWith("@") Then
                    streamUrl = streamUrl.Substring(1)
                End If
                ' The parent's title then shows the station name in 《》 brackets.
                Dim plInfo As String = "《" & selTNode.Text & "》"
                StartPlaying(streamUrl, plInfo)
            End If
        Else
            CNChildForm.ListenRadio(ocf)
        End If

        ' The menu left the clicked node selected. Reselecting the active child's node keeps the
        ' tree in step with the windows.
        SelectNodeOfActiveChildForm()
    End Sub

    Private Sub eTsMi_Tvw_Stations_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eTsMi_Tvw_Stations_Close.Click
        Dim selDispName As String = eTvw_Stations.SelectedNode.Text
        Dim ocf As CNChildForm = GetOpenedChildForm(selDispName)
        If ocf IsNot Nothing Then
            ocf.Close()
        End If

        SelectNodeOfActiveChildForm()
    End Sub

    Private Sub eTsMi_Tvw_Stations_Del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eTsMi_Tvw_Stations_Del.Click

        ' On No, nothing is removed and only the reselect below runs.
        Dim dr As DialogResult = MessageBox.Show("削除してよろしいですか？", _
                "CastaNet", _
                MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question)
        If dr = DialogResult.Yes Then
            Dim selDispName As String = eTvw_Stations.SelectedNode.Text
            ' The node is removed before the lookup below, which matches on the display name
            ' rather than on the node. The node sits under the TSV root, and Mono's root collection
            ' removes only its own nodes, so the node removes itself.
            eTvw_Stations.SelectedNode.Remove()

            Dim ocf As CNChildForm = GetOpenedChildForm(selDispName)
            If ocf IsNot Nothing Then
                ocf.Close()
            End If

            Dim xe As XmlElement = CNOpe.XmlDoc.DocumentElement
            ' Matches the name attribute written by RegNewStation. The change reaches disk only
            ' when CloseOpe saves CNOpe.XmlDoc.
            ' The name goes in as an XPath concat() of quoted parts, so an apostrophe in it is kept.
            Dim xn As XmlNode = xe.SelectSingleNode("playlist[@name=concat('" & selDispName.Replace("'", "',""'"",'") & "','')]")
            xe.RemoveChild(xn)
        End If

        SelectNodeOfActiveChildForm()
    End Sub

    ''' <summary>
    ''' The listen, close and delete handlers do their own reselecting. Any other close, such as
    ''' Escape or clicking away, restores the active child's node here and undoes the right-click
    ''' selection.
    ''' </summary>
    Private Sub eCms_Tvw_Stations_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles eCms_Tvw_Stations.Closed
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
            SelectNodeOfActiveChildForm()
        End If
    End Sub

    ''' <summary>
    ''' Also reached from the MDI client's ControlRemoved, where the sender is the client. When no
    ''' child remains, ActiveMdiChild is Nothing: the parent's bare menus are restored, no node
    ''' stays selected and the find form is hidden.
    ''' </summary>
    Private Sub CNParentForm_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        Dim icf As ICNChildForm = CType(Me.ActiveMdiChild, ICNChildForm)
        ReMergeMenuAndToolStrip(icf)
        SelectNodeOfChildForm(icf)

        If icf Is Nothing Then
            If eFf IsNot Nothing Then
                eFf.Hide()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sizes the popup panel to the text's extent. PopupStationInfo also calls this directly with
    ''' its own measured extent.
    ''' </summary>
    Private Sub eRtb_Popup_ContentsResized(ByVal sender As Object, ByVal e As System.Windows.Forms.ContentsResizedEventArgs) Handles eRtb_Popup.ContentsResized
        ePnl_Popup.Size = e.NewRectangle.Size
    End Sub

    ''' <summary>
    ''' Opens the clicked link with the system's default handler through Process.Start.
    ''' </summary>
    Private Sub eRtb_Popup_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles eRtb_Popup.LinkClicked
        Process.Start(e.LinkText)
    End Sub

    ''' <summary>
    ''' Escape hides the popup, as leaving the text with the mouse does.
    ''' </summary>
    Private Sub eRtb_Popup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eRtb_Popup.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            ePnl_Popup.Visible = False
        End If
    End Sub

    Private Sub eRtb_Popup_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles eRtb_Popup.MouseLeave
        ePnl_Popup.Visible = False
    End Sub

    ''' <summary>
    ''' Panel1.Tag holds {volume process, window handle} from SetVolCtrl. On each resize the
    ''' embedded window is stretched to fill the panel.
    ''' </summary>
    Private Sub Panel1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.SizeChanged
        Dim pnl As Panel = CType(sender, Panel)
        If pnl.Tag IsNot Nothing Then
            Dim objArr As Object() = CType(pnl.Tag, Object())
            Dim hnd As IntPtr = CType(objArr(1), IntPtr)
            CNUtil.MoveWindow(hnd, 0, 0, pnl.Width, pnl.Height, True)
        End If
    End Sub

    Private Sub VerBox_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs)
        Process.Start(e.LinkText)
    End Sub

    ''' <summary>
    ''' Embeds the volume control again from the panel's context menu. A running process is reused.
    ''' An exited one is passed as Nothing, so SetVolCtrl starts a new one.
    ''' </summary>
    Private Sub eCms_VolCtrl_Disp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles eCms_VolCtrl_Disp.Click
        Dim pnl As Panel = CType(CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).SourceControl, Panel)
        Dim objArr As Object() = CType(pnl.Tag, Object())
        Dim prc As Process = CType(objArr(0), Process)
        If prc.HasExited Then
            prc = Nothing
        End If
        SetVolCtrl(prc)
    End Sub

    ''' <summary>
    ''' Collects the playlist children that are recording, judged by whether the record item's text
    ''' contains 停止, and asks once whether to stop all of them.
    ''' </summary>
    Private Sub CNParentForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim cancel As Boolean = False
        Dim pCfc As New List(Of CNChildForm)

        For Each icf As ICNChildForm In MdiChildren
            If icf.IsPlayList Then
                Dim pcf As CNChildForm = CType(icf, CNChildForm)
                If pcf.eTsMi_Rec_Start.Text.IndexOf("停止") >= 0 Then
                    pCfc.Add(pcf)
                End If
            End If
        Next
        If pCfc.Count > 0 Then
            Dim dr As DialogResult = MessageBox.Show("すべての録音を中止してCastaNetを終了してよろしいですか？", _
                    "CastaNet", _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question)
            If dr = DialogResult.Yes Then
                For Each cf As CNChildForm In pCfc
                    cf.Afm.StopRec()
                Next
                ' Waits, pumping messages, until every recorder has handed on its file info, so the
                ' catalogue saved at FormClosed holds it.
                Do While pCfc.Exists(Function(cf) cf.Afm.IsRecording)
                    Application.DoEvents()
                Loop
            Else
                cancel = True
            End If
        End If

        ' Any row in the reservation grid counts as a pending reservation. The form is shown so
        ' the user can see the rows before answering.
        If eRrf IsNot Nothing AndAlso eRrf.DataGridView1.Rows.Count > 0 Then
            eRrf.Show()
            Dim dr As DialogResult = MessageBox.Show("予約録音を中止してCastaNetを終了してよろしいですか？", _
                    "CastaNet", _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question)
            ' A No to the recordings question above still cancels.
            If dr <> DialogResult.Yes Then cancel = True
        End If

        ' Setting Cancel keeps the window and every child open; otherwise FormClosed follows.
        e.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Everything is saved first, because killing the current process ends it with no further
    ''' handlers running.
    ''' </summary>
    Private Sub CNParentForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        CloseOpe()

        Diagnostics.Process.GetCurrentProcess.Kill()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from CNOpe.StationInstances, with bold roots and every node on image 9. It
    ''' runs at startup and from RefreshStationList, so each run replaces the root references the
    ''' handlers compare against.
    ''' </summary>
    Private Sub SetStationList()
        eTvw_Stations.ImageList.Images.Add(My.Resources.CNPlaying)
        eTvw_Stations.BeginUpdate()
        eTvw_Stations.Nodes.Clear()

        Dim tNodeFromDll As New TreeNode(CNConst.NODE_NAME_DLL)
        Dim tNodeFromTsv As New TreeNode(CNConst.NODE_NAME_TSV)
        Dim fnt As New Font(eTvw_Stations.Font, FontStyle.Bold)
        tNodeFromDll.NodeFont = fnt
        tNodeFromTsv.NodeFont = fnt
        tNodeFromDll.ImageIndex = 9
        tNodeFromTsv.ImageIndex = 9
        tNodeFromDll.SelectedImageIndex = 9
        tNodeFromTsv.SelectedImageIndex = 9
        eTvw_Stations.Nodes.Add(tNodeFromDll)
        eTvw_Stations.Nodes.Add(tNodeFromTsv)

        For Each stn As ICNStation In CNOpe.StationInstances.Keys
            Dim tnd As New TreeNode(stn.DispName)
            If TypeOf (stn) Is CNComStation Then
                tNodeFromTsv.Nodes.Add(tnd)
            Else
                tNodeFromDll.Nodes.Add(tnd)
            End If
            tnd.ImageIndex = 9
            tnd.SelectedImageIndex = 9
        Next

        ' The fields are set only after both roots are filled and added.
        eTNodeFromDll = tNodeFromDll
        eTNodeFromTsv = tNodeFromTsv

        eTvw_Stations.ExpandAll()
        eTvw_Stations.EndUpdate()
    End Sub

    ''' <summary>
    ''' With no process given, starts the configured program and waits until it is idle for input.
    ''' It then finds the window by its Japanese or its English title, reparents it into Panel1 and
    ''' sizes it to fill the panel. Any exception is logged and leaves Panel1.Tag unchanged.
    ''' </summary>
    Private Sub SetVolCtrl(ByVal prc As Process)
        Try
            Dim volProcess As Process = prc
            If volProcess Is Nothing Then
                volProcess = Process.Start(CNInit.Apl_VolCtrl, CNInit.Apl_VolCtrlOpt)
                volProcess.WaitForInputIdle()
            End If
            ' FindWindow returns IntPtr.Zero when no window has the title, so the English title is
            ' tried next.
            Dim volWin As IntPtr = CNUtil.FindWindow(Nothing, "ボリューム コントロール")
            If volWin = IntPtr.Zero Then : volWin = CNUtil.FindWindow(Nothing, "Volume Control") : End If
            CNUtil.SetParent(volWin, Panel1.Handle)
            CNUtil.MoveWindow(volWin, 0, 0, Panel1.Width, Panel1.Height, True)

            ' The Tag's layout, {process, window handle}, is read by Panel1_SizeChanged, by the
            ' panel's context menu and by QuitVolCtrl.
            Panel1.Tag = New Object() {volProcess, volWin}
        Catch ex As Exception
            ComUtil.WriteLog(ex.ToString, 2)
        End Try
    End Sub

    Private Sub SetControls()
        Me.Text = CNConst.FORM_PARENT_TITLE

        ' These Tags map each window item to its MdiLayout for SetLayoutMdi.
        eTsMi_Win_Cas.Tag = MdiLayout.Cascade
        eTsMi_Win_Ver.Tag = MdiLayout.TileVertical
        eTsMi_Win_Hor.Tag = MdiLayout.TileHorizontal
        eTsMi_Win_Arr.Tag = MdiLayout.ArrangeIcons
        eTspBtn_Win_Cas.Tag = MdiLayout.Cascade
        eTspBtn_Win_Ver.Tag = MdiLayout.TileVertical
        eTspBtn_Win_Hor.Tag = MdiLayout.TileHorizontal

        ' No child exists yet, so the items are set for the no-child state.
        SetVisibleToTsItems(Nothing)

        ' These bounds come from SaveFormInfo, which stores the restore bounds when the window is
        ' maximized.
        Me.Left = CNInit.Disp_Left
        Me.Top = CNInit.Disp_Top
        Me.Width = CNInit.Disp_Width
        Me.Height = CNInit.Disp_Height
        If CNInit.Disp_Max Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub GetRecCatalogDom()
        Try
            ' A missing or unreadable file, or a root other than "reclist", falls through to the
            ' Catch. The Catch loads the initial contents into eDom and overwrites the file with
            ' them; eDom has them even when the file cannot be written.
            eDom.Load(CNConst.RecCatalogPath)
            Dim recListElement As XmlElement = eDom.DocumentElement
            If recListElement Is Nothing Then
                Throw New Exception
            End If
            If recListElement.Name <> "reclist" Then
                Throw New Exception
            End If
        Catch
            ' StreamWriter.Null lets Finally close sw even when LoadXml or opening the file throws
            ' before sw is replaced.
            Dim sw As StreamWriter = StreamWriter.Null
            Try
                eDom.LoadXml(CNConst.RecCatalogInitConts)
                sw = New StreamWriter(CNConst.RecCatalogPath)
                sw.WriteLine(CNConst.RecCatalogInitConts)
            Catch ex As Exception
                ComUtil.WriteLog(ex.ToString, LogLevel.C_Error)
            Finally
                sw.Close()
            End Try
        End Try
    End Sub

    Private Sub AddAvFiToRecCatalogDom(ByVal avFi As AFMFileInfo)
        ' Recorders hand their file info on from their own threads: the catalogue and the record
        ' list are worked on the UI thread.
        If InvokeRequired Then
            Invoke(New Action(Of AFMFileInfo)(AddressOf AddAvFiToRecCatalogDom), avFi)
            Exit Sub
        End If
        ' Builds one rec element with nine children in a fixed order: datetime, formatted with the
        ' record list's date format, then station, rectype, playtime, bitrate, filesize, contents,
        ' filename, and available set to True.
        Dim xe_Dt As XmlElement = eDom.CreateElement("datetime")
        xe_Dt.InnerText = avFi.RecDateTime.ToString(CNInit.Disp_RecListDateFormat)
        Dim xe_St As XmlElement = eDom.CreateElement("station")
        xe_St.InnerText = avFi.StationName
        Dim xe_Rt As XmlElement = eDom.CreateElement("rectype")
        xe_Rt.InnerText = avFi.RecType
        Dim xe_Pt As XmlElement = eDom.CreateElement("playtime")
        xe_Pt.InnerText = avFi.PlayTime.ToString
        Dim xe_Br As XmlElement = eDom.CreateElement("bitrate")
        xe_Br.InnerText = avFi.BitRate.ToString
        Dim xe_Fs As XmlElement = eDom.CreateElement("filesize")
        xe_Fs.InnerText = avFi.FileSize.ToString
        Dim xe_Ct As XmlElement = eDom.CreateElement("contents")
        xe_Ct.InnerText = avFi.Contents
        Dim xe_Fn As XmlElement = eDom.CreateElement("filename")
        xe_Fn.InnerText = avFi.FileName
        Dim xe_Av As XmlElement = eDom.CreateElement("available")
        xe_Av.InnerText = "True"
        Dim xe_Rc As XmlElement = eDom.CreateElement("rec")
        xe_Rc.AppendChild(xe_Dt)
        xe_Rc.AppendChild(xe_St)
        xe_Rc.AppendChild(xe_Rt)
        xe_Rc.AppendChild(xe_Pt)
        xe_Rc.AppendChild(xe_Br)
        xe_Rc.AppendChild(xe_Fs)
        xe_Rc.AppendChild(xe_Ct)
        xe_Rc.AppendChild(xe_Fn)
        xe_Rc.AppendChild(xe_Av)
        eDom.DocumentElement.AppendChild(xe_Rc)


        ' Only the first non-playlist child is treated as the record list. The new row goes there
        ' and row 0 is then selected. With no record list open, the element goes only into eDom.
        For Each icf As ICNChildForm In MdiChildren
            If Not icf.IsPlayList Then
                Dim rlf As CNRecListForm = CType(icf, CNRecListForm)
                rlf.AddNewRow(xe_Rc)
                rlf.DataGridView1.Rows(0).Selected = True
                Exit For
            End If

        Next
    End Sub

    ''' <summary>
    ''' With no child, the station and record-list items show and the play, reservation, edit and
    ''' display items are hidden. For a playlist child, the reservation items always show; for the
    ''' record list, only while some playlist child is open. The edit, display and window items need
    ''' a child.
    ''' </summary>
    Private Sub SetVisibleToTsItems(ByVal icf As ICNChildForm)
        If icf Is Nothing Then
            ToolStripMenuItem1.Visible = True
            eTsMi_Stn.Visible = True
            eTsMi_Rec_RecList.Visible = True
            eTsMi_Play.Visible = False
            eTsMi_Rsv.Visible = False
            eTsMi_Edit.Visible = False
            eTsMi_Disp.Visible = False
            eTspBtn_Rec_RecList.Visible = True
            ToolStripSeparator1.Visible = False
            eTspBtn_Rsv_List.Visible = False
            ToolStripSeparator2.Visible = False
            eTspBtn_Edit_Find.Visible = False
            ToolStripSeparator3.Visible = False
            ToolStripSeparator4.Visible = False
        Else
            Dim vsblPlayList As Boolean = (ePlayListFormNum > 0)
            Dim vsblRecList As Boolean = (eRecListFormNum > 0)

            If icf.IsPlayList Then
                eTsMi_Rsv.Visible = True
                eTspBtn_Rsv_List.Visible = True
                ToolStripSeparator2.Visible = True
            Else
                eTsMi_Rsv.Visible = vsblPlayList
                eTspBtn_Rsv_List.Visible = vsblPlayList
                ToolStripSeparator2.Visible = vsblPlayList
            End If

            eTsMi_Stn.Visible = icf.IsPlayList
            ToolStripMenuItem1.Visible = icf.IsPlayList
            eTsMi_Rec_RecList.Visible = icf.IsPlayList
            eTspBtn_Rec_RecList.Visible = icf.IsPlayList
            ToolStripSeparator1.Visible = icf.IsPlayList
            eTsMi_Play.Visible = Not icf.IsPlayList
            ToolStripSeparator4.Visible = icf.IsPlayList
        End If

        eTsMi_Edit.Visible = icf IsNot Nothing
        eTspBtn_Edit_Find.Visible = icf IsNot Nothing
        ToolStripSeparator3.Visible = icf IsNot Nothing
        eTsMi_Disp.Visible = icf IsNot Nothing
        eTsMi_Win.Visible = icf IsNot Nothing
        eTspBtn_Win_Cas.Visible = icf IsNot Nothing
        eTspBtn_Win_Ver.Visible = icf IsNot Nothing
        eTspBtn_Win_Hor.Visible = icf IsNot Nothing
    End Sub

    ''' <summary>
    ''' Registers a playlist station from a URL whose file name has the form name_yyyyMMdd.ext.
    ''' </summary>
    Private Sub RegNewStation()
        Dim frm As New CNRegPlayListForm

        If frm.ShowDialog = DialogResult.OK Then
            Dim plName As String = Nothing
            Dim plPart As String = Nothing
            Dim plUrlPart As String = Nothing
            Dim plUrl As String
            Dim dteDate As Date
            Try
                plUrl = frm.eTbx_PlayListUrl.Text.Trim
                ' The name lies between the last slash and the last underscore, and the date is
                ' the eight characters between that underscore and the last dot. For example,
                ' .../abc_YYYYMMDD.txt gives the name abc, the base .../ and a date rebuilt as
                ' YYYY/MM/DD. With no underscore, an underscore before the last slash, or fewer
                ' than eight date characters, Substring, ToCharArray or Array.Copy throws and
                ' lands in the Catch.
                Dim posSla As Integer = plUrl.LastIndexOf("/"c)
                Dim posUso As Integer = plUrl.LastIndexOf("_"c)
                Dim posDot As Integer = plUrl.LastIndexOf("."c)
                plName = plUrl.Substring(posSla + 1, posUso - posSla - 1)
                plPart = plUrl.Substring(0, posSla + 1)
                Dim objDate() As Char = plUrl.ToCharArray(posUso + 1, posDot - posUso - 1)
                Dim dte(9) As Char
                dte(4) = "/"c
                dte(7) = "/"c
                Array.Copy(objDate, 0, dte, 0, 4)
                Array.Copy(objDate, 4, dte, 5, 2)
                Array.Copy(objDate, 6, dte, 8, 2)
                dteDate = Convert.ToDateTime(New String(dte))
                ' The template keeps everything up to the underscore and puts @yyyyMMdd@ where the
                ' date was, always ending in .txt.
                plUrlPart = plUrl.Substring(0, posUso + 1) & "@yyyyMMdd@.txt"
            Catch
                MessageBox.Show("URLが不正です。", _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                Return
            End Try

            ' Adds four things together: the station, an ini file named after it, its
            ' StationInstances entry, and a playlist element in CNOpe.XmlDoc whose name attribute
            ' the delete handler later matches.
            Dim stn As New CNComStation
            stn.DispName = plName
            stn.PlayListUrlPart = plUrlPart
            Dim fName As String = plName & ".ini"
            ComUtil.WriteLog("[放送局の設定ファイル名]" & fName, 2)
            Dim ssi As CNSaveStationInit = CNOpe.SetAndSaveStationInit(fName, stn)
            CNOpe.StationInstances.Add(stn, ssi)
            Dim xe As XmlElement = CNOpe.XmlDoc.CreateElement("playlist")
            xe.SetAttribute("name", plName)
            Dim xe_Url As XmlElement = CNOpe.XmlDoc.CreateElement("url")
            xe_Url.InnerText = plPart
            xe.AppendChild(xe_Url)
            CNOpe.XmlDoc.DocumentElement.AppendChild(xe)

            Dim tNode As New TreeNode(plName)
            tNode.ImageIndex = 9
            tNode.SelectedImageIndex = 9
            eTNodeFromTsv.Nodes.Add(tNode)
            eTNodeFromTsv.Expand()

            ' The parsed date is stored in the node's Tag before the node is passed to
            ' OpenChildForm.
            tNode.Tag = dteDate

            OpenChildForm(tNode)
        End If
    End Sub

    ''' <summary>
    ''' The catalogue event is wired once, when the form is created, so each recording the form
    ''' reports reaches AddAvFiToRecCatalogDom.
    ''' </summary>
    Private Sub RsvRec()
        If eRrf Is Nothing Then
            eRrf = New CNRsvRecForm
            AddHandler eRrf.AddAvFiToRecCatalogDomEvent, AddressOf AddAvFiToRecCatalogDom
        End If
        eRrf.Show()
    End Sub

    ''' <summary>
    ''' Reuses the first non-playlist child if there is one. Otherwise it creates the record list
    ''' over eDom, wires the count and playback events, and counts the new child.
    ''' </summary>
    Private Sub DispRecList()
        Dim sdi As CNRecListForm = Nothing
        For Each icf As ICNChildForm In MdiChildren
            If Not icf.IsPlayList Then
                sdi = CType(icf, CNRecListForm)
                Exit For
            End If
        Next
        If sdi Is Nothing Then
            sdi = New CNRecListForm(eDom, Nothing)
            AddHandler sdi.DecrementRecListFormNumEvent, AddressOf DecrementRecListFormNum
            AddHandler sdi.StartPlayingEvent, AddressOf StartPlaying
            sdi.MdiParent = Me
            sdi.Show()
            eRecListFormNum += 1
        Else
            sdi.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the stations in CNOpe, then rebuilds the whole tree from them.
    ''' </summary>
    Private Sub RefreshStationList()
        CNOpe.GetStationInstances()
        SetStationList()
    End Sub

    ''' <summary>
    ''' Integer.MinValue marks an unsaved position, which places the form at the parent's width
    ''' minus its own width and at 0 from the top. For example, a parent 1000 wide and a find form
    ''' 300 wide give a left of 700.
    ''' </summary>
    Private Sub DispFindForm()
        If eFf Is Nothing Then
            eFf = New CNFindForm
            AddHandler eFf.DoFindEvent, AddressOf DoFind
        End If

        eFf.Owner = Me
        Dim findLeft As Integer = CNInit.Disp_FindLeft
        Dim findTop As Integer = CNInit.Disp_FindTop
        If findLeft = Integer.MinValue Then : findLeft = Me.Width - eFf.Width : End If
        If findTop = Integer.MinValue Then : findTop = 0 : End If
        eFf.Left = findLeft
        eFf.Top = findTop

        eFf.Show()
    End Sub

    ''' <summary>
    ''' Forwards the search to the active child. The find form is hidden whenever no child is
    ''' active.
    ''' </summary>
    Private Sub DoFind()
        Dim icf As ICNChildForm = DirectCast(Me.ActiveMdiChild, ICNChildForm)
        icf.DoFind()
    End Sub

    ''' <summary>
    ''' The dialog is built from the open children. On OK the pending cell edit is committed. Each
    ''' row then updates the cache of the playlist child whose title equals the row's station, keyed
    ''' by the row's local date and No. Every playlist child is then redrawn from its cache.
    ''' </summary>
    Private Sub DispRsvList()
        Dim rlf As New CNRsvListForm(Me.MdiChildren)
        If rlf.ShowDialog() = DialogResult.OK Then
            rlf.DataGridView1.EndEdit()

            Dim dr As Data.DataRow
            For Each dr In rlf.DataTable1.Rows
                Dim dispName As String = CType(dr("放送局"), String)
                Dim dTime As Date = CType(dr("現地時間"), Date)
                Dim dateLcl As Date = dTime.Date
                Dim no As Integer = CType(dr("No"), Integer)
                Dim rsv As Boolean = CType(dr("予約"), Boolean)
                Dim rec As Boolean = CType(dr("録音"), Boolean)
                For Each icf As ICNChildForm In Me.MdiChildren
                    If icf.IsPlayList Then
                        Dim cf As CNChildForm = CType(icf, CNChildForm)
                        If cf.Text = dispName Then
                            CNOpe.UpdatePlayListCache(cf.Ope, dateLcl, no, rsv, rec)
                            Exit For
                        End If
                    End If
                Next
            Next

            For Each icf As ICNChildForm In Me.MdiChildren
                If icf.IsPlayList Then
                    Dim cf As CNChildForm = CType(icf, CNChildForm)
                    CNChildForm.SetPlayList(cf, cf.Ope.PlayListDTimeJpn, True)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the styles edited in the dialog's sample grid into CNInit. Row 3 carries the
    ''' playing-row style, and its first two cells carry the reservation and recording colours.
    ''' Every child then redraws its list.
    ''' </summary>
    Private Sub SetApp()
        Dim sas As New CNSetAppForm
        If sas.ShowDialog = DialogResult.OK Then
            CNInit.Disp_PlayListHeaderFont = sas.DataGridView1.ColumnHeadersDefaultCellStyle.Font
            CNInit.Disp_PlayListHeaderColorF = sas.DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor
            CNInit.Disp_PlayListHeaderColorB = sas.DataGridView1.ColumnHeadersDefaultCellStyle.BackColor
            CNInit.Disp_PlayListFont = sas.DataGridView1.DefaultCellStyle.Font
            CNInit.Disp_PlayListColorF = sas.DataGridView1.DefaultCellStyle.ForeColor
            CNInit.Disp_PlayListColorB = sas.DataGridView1.DefaultCellStyle.BackColor
            CNInit.Disp_PlayListAltColorB = sas.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor
            CNInit.Disp_PlayListSelColorF = sas.DataGridView1.DefaultCellStyle.SelectionForeColor
            CNInit.Disp_PlayListSelColorB = sas.DataGridView1.DefaultCellStyle.SelectionBackColor
            CNInit.Disp_PlayListPlyFont = sas.DataGridView1.Rows.Item(3).DefaultCellStyle.Font
            CNInit.Disp_PlayListPlyColorF = sas.DataGridView1.Rows.Item(3).DefaultCellStyle.ForeColor
            CNInit.Disp_PlayListPlyColorB = sas.DataGridView1.Rows.Item(3).DefaultCellStyle.BackColor
            CNInit.Disp_PlayListRsvColorB = sas.DataGridView1.Rows.Item(3).Cells.Item(0).Style.BackColor
            CNInit.Disp_PlayListRecColorB = sas.DataGridView1.Rows.Item(3).Cells.Item(1).Style.BackColor

            For Each icf As ICNChildForm In Me.MdiChildren
                If icf.IsPlayList Then
                    Dim cf As CNChildForm = CType(icf, CNChildForm)
                    CNChildForm.SetPlayingTune(cf, True, False)
                End If

                icf.SetListView()
            Next

        End If
    End Sub

    ''' <summary>
    ''' Only the folder and reader paths are stored; open children are not touched here.
    ''' </summary>
    Private Sub SetOpe()
        Dim sos As New CNSetOpeForm
        If sos.ShowDialog = DialogResult.OK Then
            CNInit.Radio_StationDllFolder = sos.eTbx_DllFolder.Text
            CNInit.Radio_PlayListCacheFolder = sos.eTbx_CacheFolder.Text
            CNInit.Rec_AudioFileFolder = sos.eTbx_AudioFileFolder.Text
            CNInit.Apl_SiteReader = sos.eTbx_SiteReader.Text
        End If
    End Sub

    ''' <summary>
    ''' Writes the dialog's values to the station's saved settings. The stream URL and the info are
    ''' also applied to the running station.
    ''' </summary>
    Private Sub SetStation(ByVal cf As CNChildForm)
        Dim stn As ICNStation = cf.Ope.Station
        Dim ssi As CNSaveStationInit = CNOpe.StationInstances(stn)
        Dim sts As New CNSetStationForm(stn, ssi)

        If sts.ShowDialog = DialogResult.OK Then
            '起動時，各局固有設定して更新する項目
            ssi.Ope_DispName = sts.eTbx_StationName.Text
            ssi.Ope_TimeDiff = Convert.ToInt32(sts.eCmb_TimeDiff.Text)

            ' Stream URLs are saved as a comma-separated list with the chosen URL first. For
            ' example, choosing B from A, B, C gives B,A,C. An empty choice gives ",A,B,C", which
            ' the trim turns into A,B,C.
            Dim streamUrl As String = sts.eCmb_StreamUrl.Text
            Dim allStreamUrls As String = streamUrl
            For Each url As String In sts.eCmb_StreamUrl.Items
                If url <> streamUrl Then
                    allStreamUrls &= "," & url
                End If
            Next
            Dim trimChars() As Char = {","c}
            allStreamUrls = allStreamUrls.Trim(trimChars)
            ssi.Ope_StreamUrl = allStreamUrls
            stn.StreamUrl = streamUrl

            ssi.Ope_MmsPri = sts.eChk_MmsPri.Checked

            ssi.Ope_DispInfo = sts.eTbx_StationInfo.Text
            stn.DispInfo = sts.eTbx_StationInfo.Text
        End If
    End Sub

    ''' <summary>
    ''' The first seven drop-down items are fixed. Everything from index 7 is the previous child
    ''' list and is removed back to front. Then one entry is added per child, checked for the active
    ''' one.
    ''' </summary>
    Private Sub AddWinTitleToWinMenu()
        Dim cIc As ToolStripItemCollection = eTsMi_Win.DropDownItems
        For idx As Integer = cIc.Count - 1 To 7 Step -1
            cIc.RemoveAt(idx)
        Next
        For Each cfm As Form In Me.MdiChildren
            Dim tsm As New ToolStripMenuItem
            tsm.Text = cfm.Text
            tsm.Checked = cfm Is Me.ActiveMdiChild
            tsm.Tag = cfm
            AddHandler tsm.Click, AddressOf eTsMi_Win_CfItems_Click
            cIc.Add(tsm)
        Next
    End Sub

    ''' <summary>
    ''' After the layout, each playlist child is asked to set its playing tune again.
    ''' </summary>
    Private Sub SetLayoutMdi(ByVal tsItem As ToolStripItem)
        Dim layoutStyle As MdiLayout = CType(tsItem.Tag, MdiLayout)
        LayoutMdi(layoutStyle)

        For Each icf As ICNChildForm In Me.MdiChildren
            If icf.IsPlayList Then
                Dim cf As CNChildForm = CType(icf, CNChildForm)
                CNChildForm.SetPlayingTune(cf, True, False)
            End If
        Next
    End Sub

    Private Sub SetAllChildFormsMin()
        For Each cfm As Form In Me.MdiChildren
            cfm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub DispVersionInfoBox()
        ' If ProductVersion throws, the box shows an empty version.
        Dim ver As String = String.Empty
        Try
            ver = Application.ProductVersion
        Catch ex As Exception
        End Try

        Dim vbForm As New Bradanex.Com.Forms.RTBConfirmBox
        vbForm.Owner = Me
        vbForm.Text = "CastaNetのバージョン情報"
        vbForm.ClientSize = New Size(380, 150)
        vbForm.StartPosition = FormStartPosition.CenterParent
        vbForm.Rtb.SelectionAlignment = HorizontalAlignment.Center
        vbForm.Rtb.Text = Environment.NewLine & "Version ： " & ver & Environment.NewLine & Environment.NewLine & "ホームページ ： http://www.radio-app.example/CastaNet.html"
        AddHandler vbForm.Rtb.LinkClicked, AddressOf VerBox_LinkClicked
        vbForm.Show()
    End Sub

    Private Sub ReMergeMenuAndToolStrip(ByVal icf As ICNChildForm)
        ' Reverting first leaves only the active child's items merged. With no active child, the
        ' bare parent menus remain. With nothing merged, Mono's RevertMerge throws where .NET
        ' returns False.
        Try : ToolStripManager.RevertMerge(MenuStrip1) : Catch ex As ArgumentNullException : End Try
        Try : ToolStripManager.RevertMerge(Me.ToolStrip1) : Catch ex As ArgumentNullException : End Try

        If icf IsNot Nothing Then
            ToolStripManager.Merge(icf.MenuStrip_1, MenuStrip1)
            ToolStripManager.Merge(icf.ToolStrip_1, ToolStrip1)
        End If

        SetVisibleToTsItems(icf)
    End Sub

    ''' <summary>
    ''' Empty or whitespace-only text shows nothing. The panel opens 3 pixels up and left of the
    ''' pointer so that the pointer starts inside it, and leaving the text closes it.
    ''' </summary>
    Private Sub PopupStationInfo(ByVal stationInfo As String)
        If stationInfo Is Nothing Then : Exit Sub : End If
        If stationInfo.Trim.Length = 0 Then : Exit Sub : End If

        Dim loc As Point = PointToClient(Cursor.Position)
        eRtb_Popup.Text = stationInfo
        ePnl_Popup.Left = loc.X - 3
        ePnl_Popup.Top = loc.Y - 3
        ePnl_Popup.Visible = True
        ' Mono's RichTextBox never raises ContentsResized and lays the text out only once shown, so
        ' the handler is handed the laid-out extent here: the widest line's end and the last line's
        ' bottom, each with the 3 pixels glyphs are drawn past them, and the panel's border.
        Dim ext As Size = Size.Empty
        ' For example, a widest line ending at x = 120 and a last line at y = 30 with a font
        ' height of 15 give an extent of 123 by 48, before the border is added.
        For i As Integer = 0 To eRtb_Popup.Lines.Length - 1
            Dim p As Point = eRtb_Popup.GetPositionFromCharIndex(eRtb_Popup.GetFirstCharIndexFromLine(i) + eRtb_Popup.Lines(i).Length)
            ext = New Size(Math.Max(ext.Width, p.X + 3), p.Y + eRtb_Popup.Font.Height + 3)
        Next
        eRtb_Popup_ContentsResized(eRtb_Popup, New ContentsResizedEventArgs(New Rectangle(Point.Empty, ext + (ePnl_Popup.Size - ePnl_Popup.ClientSize))))
        eRtb_Popup.Focus()
    End Sub

    Private Sub OpenChildForm(ByVal tNode As TreeNode)
        ' Level 0 is a root, so roots never open a child.
        If tNode.Level = 0 Then : Exit Sub : End If
        Dim selDispName As String = tNode.Text
        If String.IsNullOrEmpty(selDispName) Then
            Exit Sub
        End If
        Dim cf As CNChildForm = GetOpenedChildForm(selDispName)

        ' An open child with this name is activated. Otherwise the station with this name gets a
        ' new child, wired to the parent's events and counted. Nothing happens when no station has
        ' the name.
        If cf Is Nothing Then
            Dim stn As ICNStation = SelectStation(selDispName)
            If stn IsNot Nothing Then
                cf = New CNChildForm(stn, tNode)
                AddHandler cf.DecrementPlayListFormNumEvent, AddressOf DecrementPlayListFormNum
                AddHandler cf.StartPlayingEvent, AddressOf StartPlaying
                AddHandler cf.PopupStationInfoToParentEvent, AddressOf PopupStationInfo
                AddHandler cf.AddAvFiToRecCatalogDomEvent, AddressOf AddAvFiToRecCatalogDom
                cf.MdiParent = Me
                If tNode.ImageIndex = 0 Then
                    cf.StartPlayBtn.BackColor = CNConst.ListenBtnBackColor
                End If
                cf.Show()
                ePlayListFormNum += 1

                ' Opened stations show in bold. Assigning Text again after NodeFont makes the tree
                ' measure the node anew, so the bold text is not clipped.
                Dim fnt As New Font(eTvw_Stations.Font, FontStyle.Bold)
                tNode.NodeFont = fnt
                tNode.Text = tNode.Text
            End If
        Else
            cf.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Returns the first playlist child whose station display name equals dispName, or Nothing.
    ''' </summary>
    Private Function GetOpenedChildForm(ByVal dispName As String) As CNChildForm
        Dim cF As CNChildForm = Nothing
        For Each icf As ICNChildForm In MdiChildren
            If icf.IsPlayList Then
                Dim pcf As CNChildForm = CType(icf, CNChildForm)
                Dim snm As String = pcf.Ope.Station.DispName
                If snm = dispName Then
                    cF = pcf
                    Exit For
                End If
            End If
        Next

        Return cF
    End Function

    ''' <summary>
    ''' Returns the first registered station with that display name, or Nothing.
    ''' </summary>
    Private Function SelectStation(ByVal dispName As String) As ICNStation
        Dim stn As ICNStation = Nothing
        For Each sItem As ICNStation In CNOpe.StationInstances.Keys
            Dim snm As String = sItem.DispName
            If snm = dispName Then
                stn = sItem
                Exit For
            End If
        Next

        Return stn
    End Function

    ''' <summary>
    ''' Setting SelectedNode to a different node fires AfterSelect, and OpenChildForm then only
    ''' activates the child that is already open.
    ''' </summary>
    Private Sub SelectNodeOfChildForm(ByVal icf As ICNChildForm)
        If icf Is Nothing Then
            eTvw_Stations.SelectedNode = Nothing
        Else
            eTvw_Stations.SelectedNode = icf.TNode
        End If
    End Sub

    Private Sub SelectNodeOfActiveChildForm()
        Dim icf As ICNChildForm = CType(Me.ActiveMdiChild, ICNChildForm)
        If icf Is Nothing Then
            eTvw_Stations.SelectedNode = Nothing
        Else
            eTvw_Stations.SelectedNode = icf.TNode
        End If
    End Sub

    ''' <summary>
    ''' Setting URL makes the embedded player play the stream. Only ApplicationException is caught
    ''' and reported to the user.
    ''' </summary>
    Private Sub StartPlaying(ByVal streamUrl As String, ByVal playingInfo As String)
        Try
            AxWindowsMediaPlayer1.URL = streamUrl
            Me.Text = "CastaNet －" & playingInfo
        Catch ex As ApplicationException
            ComUtil.WriteLog(ex.ToString, LogLevel.C_Error)
            MessageBox.Show("再生できません", _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DecrementPlayListFormNum()
        ePlayListFormNum -= 1
    End Sub

    Private Sub DecrementRecListFormNum()
        eRecListFormNum -= 1
    End Sub

    Private Sub CloseOpe()
        ' The user only ever hides the reservation form, so its station list and widths are taken
        ' here, unless a shutdown has closed it and it took them itself.
        If eRrf IsNot Nothing AndAlso Not eRrf.IsDisposed Then eRrf.CloseOpe()
        ' Both catalogues overwrite their files at fixed paths.
        eDom.Save(CNConst.RecCatalogPath)
        CNOpe.XmlDoc.Save(CNConst.PlCatalogPath)
        SaveFormInfo()
        QuitVolCtrl()
    End Sub

    ''' <summary>
    ''' A minimized or maximized window stores its RestoreBounds, so the next start sizes a normal
    ''' window. The window is maximized again only when Disp_Max is set.
    ''' </summary>
    Private Sub SaveFormInfo()
        Dim le As Integer
        Dim tp As Integer
        Dim wd As Integer
        Dim ht As Integer
        If Me.WindowState = FormWindowState.Normal Then
            le = Me.Left
            tp = Me.Top
            wd = Me.Width
            ht = Me.Height
        Else
            le = Me.RestoreBounds.Left
            tp = Me.RestoreBounds.Top
            wd = Me.RestoreBounds.Width
            ht = Me.RestoreBounds.Height
        End If
        CNInit.Disp_Left = le
        CNInit.Disp_Top = tp
        CNInit.Disp_Width = wd
        CNInit.Disp_Height = ht
        CNInit.Disp_Max = (Me.WindowState = FormWindowState.Maximized)

        CNInit.Disp_UpperLeftPaneWidth = eTvw_Stations.Width
        CNInit.Disp_LowerPaneHeight = SplitContainer1.Height
        CNInit.Disp_LowerLeftPaneWidth = SplitContainer1.SplitterDistance

        Bradanex.Util.IniSetter.ClearFieldsTable()
        CNInit.Initialize()
        Bradanex.Util.IniSetter.WriteInitVals()
    End Sub

    ''' <summary>
    ''' Kills the embedded volume process unless it has already exited. Does nothing when embedding
    ''' never succeeded.
    ''' </summary>
    Private Sub QuitVolCtrl()
        If Panel1.Tag IsNot Nothing Then
            Dim objArr As Object() = CType(Panel1.Tag, Object())
            Dim prc As Process = CType(objArr(0), Process)
            If Not prc.HasExited Then
                prc.Kill()
            End If
        End If
    End Sub

End Class

End Namespace
