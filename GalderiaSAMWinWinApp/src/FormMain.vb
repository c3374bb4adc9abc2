' Drives the main window: on load it applies a style library, sets the caption, fills an
' explorer-bar navigator with object trees and list trees, and opens start pages and maps when
' admin settings ask for them. Every view the user opens becomes a keyed window in one
' WindowContainerCtrl, and each Open method reuses an existing window under its key. Online,
' navigator and search data come from SQL built around a shared object filter; offline, the
' navigator is read from an XML file. Tree leaves carry a Tag (object KEYID, nodeTag or XML
' element) that click handlers pass to OpenObject, openList or OpenOfflineInspection.
Imports System.IO
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Galderia.SAM.Win.WinEntities
Imports System.Xml
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.Shared.Library.Registry.Functions
Imports Infragistics.Win.UltraWinTabControl
Imports Galderia.SAM.Library


Public Class FormMain

    Private ObjectForm As ObjectForm
    ''' <summary>
    ''' Created on the first createMap call and reused after that; it is added to the container as
    ''' the GIS window.
    ''' </summary>
    Private MapForm As ObjectsOnMap
    ''' <summary>
    ''' Stays Nothing unless the SHOWPDOK admin setting is 1 when createMap runs, so the OpenMap
    ''' overloads skip it otherwise.
    ''' </summary>
    Private PDOKMap As PDOKMapControl
    ''' <summary>
    ''' Set from the GROUPBYCITY admin setting during an online load; it switches buildNavigator,
    ''' createAvailableTree and RebuildNavigationTree to their alternative queries and tree layout,
    ''' where objects are first grouped under Admins rows.
    ''' </summary>
    Private groupByPlaats As Boolean
    Private listViewCtrl As ListCtrl

    ''' <summary>
    ''' Created in load, or lazily by the Open methods, and docked into Panel1; declared WithEvents
    ''' so its select, deselect and before-close events can be passed on to ObjectForm windows.
    ''' </summary>
    Public WithEvents windowContainer As WindowContainerCtrl
    ''' <summary>
    ''' Maps a group key (the header KEYID from buildNavigator, or the offline soort field) to the
    ''' UltraTree built for it. Collection.Item throws on a missing key, which RebuildNavigationTree
    ''' catches, and Add throws on a duplicate key, which the XML builder avoids by checking
    ''' Contains first.
    ''' </summary>
    Private navigationTrees As New Collection

    ''' <summary>
    ''' Holds the upload dialog only while UploadMainDocument runs; WithEvents routes its
    ''' AllDocumentsUploaded and ErrorDuringUploading events to the handlers below while the field
    ''' is assigned.
    ''' </summary>
    Private WithEvents uploadDocuments As Document

    Dim m_styleLibraryWatcher As StyleLibraryWatcher = Nothing


    ''' <summary>
    ''' Looks for a folder named StyleLibraries beside the executable and returns the first match,
    ''' or Nothing when it is absent. The default style and the AppStyling item list are both read
    ''' from it, and both callers treat Nothing as nothing to load.
    ''' </summary>
    Private ReadOnly Property styleLibrariesDirectory() As DirectoryInfo
        Get
            Dim di As DirectoryInfo
            Dim dis() As DirectoryInfo
            di = New DirectoryInfo(Path.GetDirectoryName(Application.ExecutablePath))
            dis = di.GetDirectories("StyleLibraries")
            If dis.Length > 0 Then
                Return dis(0)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Creates the watcher on first use, so one instance bound to this form is shared by every
    ''' loadStyle call.
    ''' </summary>
    Private ReadOnly Property currentStyleLibraryWatcher() As StyleLibraryWatcher
        Get
            If m_styleLibraryWatcher Is Nothing Then
                m_styleLibraryWatcher = New StyleLibraryWatcher(Me)
            End If
            Return m_styleLibraryWatcher
        End Get
    End Property
    ''' <summary>
    ''' Reports the file to the watcher even when it is Nothing, then loads the style library only
    ''' for a real file. NavigatorBar_ItemClick passes an item's Tag here, and
    ''' loadGroupWithStyleLibraryFiles set that Tag to the FileInfo of the .isl file.
    ''' </summary>
    Private Sub loadStyle(ByVal fi As FileInfo)

        Dim tmpF As FileInfo

        tmpF = fi

        currentStyleLibraryWatcher.UpdateStatus(tmpF)
        If Not tmpF Is Nothing Then Infragistics.Win.AppStyling.StyleManager.Load(tmpF.FullName)

    End Sub

    ''' <summary>
    ''' Applies the fixed default library file from the given folder; a missing folder or a missing
    ''' file leaves the current styling as it is.
    ''' </summary>
    Private Sub loadDefaultStyleLibrary(ByVal fromDirectory As DirectoryInfo)
        Dim nWaitCursor As New WaitCursor(Me)
        If Not fromDirectory Is Nothing Then
            Dim fi As New FileInfo(fromDirectory.ToString & "\GaldeRia SAMv1.ISL")
            If fi.Exists Then
                loadStyle(fi)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Asks for confirmation on each close request; choosing Cancel sets e.Cancel so the form stays
    ''' open, and OK lets the close go on.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox("SAM sluiten?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Order matters here: the style is applied first, then the caption is built and the navigator
    ''' groups are created, and only then is windowContainer ensured before any start page, browser
    ''' or map is opened, because OpenBrowser and createMap use windowContainer without a Nothing
    ''' check.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim msg As String = ""
        Dim rsSys As DataRow = Nothing

        loadDefaultStyleLibrary(styleLibrariesDirectory)

        Dim tmpOrganisation As String
        ' In offline mode the grouping setting is not read, so groupByPlaats keeps its default
        ' False; the navigator comes from XML in that mode anyway.
        If Not IsInOfflineMode Then
            tmpOrganisation = SAMConfig.CurrentOrganisation.Name
            If GetAdminInfo("GROUPBYCITY", "0", False) = "1" Then
                groupByPlaats = True
            End If
        Else
            tmpOrganisation = SAMConfig.CurrentOrganisation.Name & " (Offline)"
        End If
        If Not BetaVersionEnabled Then
            If SW.GetDataSys(rsSys, String.Format("SELECT * FROM Users WHERE [Key] = {0}", SAMConfig.CurrentUser.Id), msg) Then
                Me.Text = String.Format("{0} {2}.{3}.{4}.{5} - {1}, {6}", Me.Text, tmpOrganisation, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision, rsSys("Description"))
            Else
                Me.Text = String.Format("{0} {2}.{3}.{4}.{5} - {1}", Me.Text, tmpOrganisation, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
            End If
        Else
            Me.Text = String.Format("{0} {2}.{3}.{4}.{5} (Beta) - {1}", Me.Text, tmpOrganisation, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
        End If

        buildNavigator()

        ' Hides the expand/collapse arrow on the first navigator group.
        NavigatorBar.Groups(0).Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.False

        ' Depending on the current user, either fills the designer's AppStyling group with the
        ' library files or removes it.
        loadGroupWithStyleLibraryFiles(NavigatorBar.Groups.Item("AppStyling"), styleLibrariesDirectory)

        ' Creates the container only if nothing has created it yet; every Open method afterwards
        ' reuses it.
        If windowContainer Is Nothing Then
            windowContainer = New WindowContainerCtrl
            windowContainer.Dock = DockStyle.Fill
            Panel1.ClientArea.Controls.Add(windowContainer)
            windowContainer.BringToFront()
        End If

        ' Online-only startup: the start page, the configured browser windows, the IVIEW window
        ' when that module is loaded, and the map or dashboard when SHOWMAP is 1.
        If Not IsInOfflineMode Then
            showStartUpScreen()
            openBrowsers()
            If IView.IsLoaded Then
                OpenBrowser("IVIEW", "i-View", "www.i-view.nl", True)
            End If
            ' With SHOWMAP on, beta mode opens the dashboard instead of the map; OpenMap(True)
            ' resolves to the Boolean overload and asks for zoom correction.
            If GetAdminInfo("SHOWMAP", "0", False) = "1" Then
                If Not BetaVersionEnabled Then
                    OpenMap(True)
                Else
                    OpenDashboard()
                End If
            End If

            ' When OFFLINE is unset it defaults to 1, so the offline button shows. The save button
            ' also needs HasOfflineData 2 under the per-organisation registry subkey, whose name
            ' is the base application key plus the Organisation value read from that same key.
            If GetAdminInfo("OFFLINE", "1", False) = "1" Then
                btnOfflineData.Visible = True
                If ReadCUInteger("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "HasOfflineData", 0) = 2 Then
                    btnSaveOfflineData.Visible = True
                End If

            End If

            ' These four buttons need both the cached authorization and configuration version 1;
            ' And evaluates both operands, unlike AndAlso.
            btnCloseInspections.Visible = HasWinAuthorizationFromCache(4, "FRU005") And SAMConfig.Version = 1
            btnGenerateInspections.Visible = HasWinAuthorizationFromCache(4, "FRU005") And SAMConfig.Version = 1
            btnGenerateJobs.Visible = HasWinAuthorizationFromCache(4, "FRA057") And SAMConfig.Version = 1
            btnBatchJobs.Visible = HasWinAuthorizationFromCache(4, "FRA057") And SAMConfig.Version = 1

            ' The configuration button and the Management group are limited to version 1; the
            ' upload button depends only on SAMBEH membership.
            btnConfiguration.Visible = IsMemberOf("Configuration", 0) And SAMConfig.Version = 1
            btnUploadDocument.Visible = IsMemberOf("SAMBEH", 0)
            NavigatorBar.Groups.Item("Management").Visible = SAMConfig.Version = 1
            ' The general, passport, tickets and OHP configuration buttons need Configuration
            ' membership together with CurrentSupplier.Id = 0.
            If IsMemberOf("Configuration", 0) And SAMConfig.CurrentSupplier.Id = 0 Then
                btnConfigGeneral.Visible = True
            End If
            btnConfigPassport.Visible = IsMemberOf("Configuration", 0) And SAMConfig.CurrentSupplier.Id = 0
            ' And binds tighter than Or, so this reads (Configuration member and supplier 0) or
            ' FRU005 authorization; the jobs button two lines below follows the same pattern with
            ' FRA057.
            btnConfigInspections.Visible = IsMemberOf("Configuration", 0) And SAMConfig.CurrentSupplier.Id = 0 Or HasWinAuthorizationFromCache(4, "FRU005")
            btnConfigTickets.Visible = IsMemberOf("Configuration", 0) And SAMConfig.CurrentSupplier.Id = 0
            btnConfigJobs.Visible = IsMemberOf("Configuration", 0) And SAMConfig.CurrentSupplier.Id = 0 Or HasWinAuthorizationFromCache(4, "FRA057")
            btnConfigOHP.Visible = IsMemberOf("Configuration", 0) And SAMConfig.CurrentSupplier.Id = 0

            ' The Settings group is shown and enabled only for version 2, as a counterpart to the
            ' Management group, which is shown only for version 1.
            NavigatorBar.Groups.Item("Settings").Visible = SAMConfig.Version = 2
            NavigatorBar.Groups.Item("Settings").Enabled = SAMConfig.Version = 2
            btnNew.Visible = HasWinAuthorizationFromCache(4, "FRA033")
        Else
            ' Offline mode hides the controls that need the database or browser windows and turns
            ' the search label into a prompt to pick from the navigator, whose XML trees are then
            ' the only way in.
            btnGeneralDocuments.Visible = False
            btnNew.Visible = False
            btnObjectsOnMap.Visible = False
            dbtnShowOnMap.Visible = False
            btnCloseSearchWindows.Visible = False
            btnConfiguration.Visible = False
            txtSearch.Visible = False
            lblSearch.Text = "Selecteer hieronder de voorziening"
        End If


        pbLogo.Image = My.Resources.logo_application
    End Sub

    ''' <summary>
    ''' Opens one browser window per admin setting BROWSER1, BROWSER2 and so on, and stops at the
    ''' first empty one, so the numbering must have no gaps. With BROWSER1 and BROWSER3 set but
    ''' BROWSER2 empty, only BROWSER1 opens.
    ''' </summary>
    Private Sub openBrowsers()
        Dim Counter As Integer
        Dim Url As String
        Dim Title As String


        Do
            Counter += 1
            Url = GetAdminInfo("BROWSER" & Counter.ToString, "", False)
            If Url.Length > 0 Then
                ' A value with more than one token supplies its own title (token 1) and address
                ' (token 2); a single-token value is used whole as the address and is titled
                ' Internet plus the counter.
                If Url.CountTokens > 1 Then
                    Title = Url.GetToken(1)
                    Url = Url.GetToken(2)
                Else
                    Title = "Internet " & Counter.ToString
                End If
                ' Each configured page gets its own window id, BROWSER plus the counter, so
                ' opening it again reuses that window.
                OpenBrowser("BROWSER" & Counter.ToString, Title, Url, True)
            End If
        Loop While Url.Length <> 0

    End Sub
    ''' <summary>
    ''' Opens the BGURL start page in the fixed STARTUP window when the setting is not empty.
    ''' </summary>
    Private Sub showStartUpScreen()
        Dim url1 As String

        url1 = GetAdminInfo("BGURL", "", False)
        If url1.Length > 0 Then
            OpenBrowser("STARTUP", "Start", url1, True)
        End If

    End Sub

    ''' <summary>
    ''' For the user with Id 12, lists each .isl file of the folder as an item whose Tag is its
    ''' FileInfo and shows the group; for any other user the group is removed from the navigator.
    ''' With no folder the group is left as the designer made it.
    ''' </summary>
    Private Sub loadGroupWithStyleLibraryFiles(ByVal group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup, ByVal fromDirectory As DirectoryInfo)
        Dim nWaitCursor As New WaitCursor(Me)
        If Not fromDirectory Is Nothing Then
            If SAMConfig.CurrentUser.Id = 12 Then
                For Each fi As FileInfo In fromDirectory.GetFiles("*.isl")
                    group.Items.Add(fi.Name, fi.Name).Tag = fi
                Next
                group.Visible = True
            Else
                group.ParentCollection.Remove(group)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the object navigator: one explorer-bar group per header row, each with a tree of
    ''' buildings, streets and objects, and in ungrouped mode a map button per header; after that
    ''' the Overzichten lists group is added. All three object queries must succeed (hasData) before
    ''' any object group is built, while the lists group is built either way.
    ''' </summary>
    Private Sub buildNavigator()
        Dim rsGroups As DataTable = Nothing
        Dim rsDetails As DataTable = Nothing
        Dim rsBuildings As DataTable = Nothing
        Dim nWaitCursor As New WaitCursor(Me)
        Dim tmpPopupTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        Dim hasData As Boolean
        Dim strFilter As String
        Dim strSQL2 As String


        rsBuildings = Nothing
        rsDetails = Nothing

        ' Offline, the navigator is built from the XML file only; no map buttons and no lists
        ' group are created.
        If IsInOfflineMode Then
            buildNavigatorFromXML()
            Exit Sub
        End If

        ' Tools added below appear under this popup, which is captioned for showing objects on the
        ' map.
        tmpPopupTool = UltraToolbarsManager1.Tools("PopupMenuTool1")
        tmpPopupTool.SharedProps.Caption = "Op de kaart"

        ' Each object query starts from active objects (FLU060 = '1'). LoadObjectFilter is given
        ' the filter before it is embedded in the SQL; the same pattern appears in
        ' RebuildNavigationTree, searchObject and the toolbar map handler.
        strFilter = "TAB033.FLU060 = '1'"
        LoadObjectFilter(strFilter)


        ' Grouped by Admins: the headers are the distinct admins of matching objects, the building
        ' rows carry their Admin so createAvailableTree can select them per header, and the detail
        ' rows are ordered by FLD_ID.
        If groupByPlaats Then
            If SW.GetDataDB(rsGroups, String.Format("SELECT DISTINCT admins.[key] as KEYID, admins.name AS [HEADER] FROM TAB033 LEFT JOIN Admins ON TAB033.FLD_AD = ADMINS.[KEY] WHERE {0} ORDER BY Admins.Name", strFilter), "TAB033") Then
                If SW.GetDataDB(rsBuildings, String.Format("SELECT TAB033.FLD_AD as Admin, TAB033.FLD001 AS TAB033_FLD001, TAB023.FLD_OM AS TAB033_FLD001_FLD_OM, TAB033.FLD006 AS TAB033_FLD006, TAB002.FLD001 AS TAB033_FLD006_FLD_OM, TAB033.FLD002 AS TAB033_FLD002, TAB009.FLD_OM AS TAB033_FLD002_FLD_OM FROM TAB033 LEFT JOIN TAB008 ON TAB033.FLD003= TAB008.KEYID LEFT JOIN TAB002 ON TAB033.FLD006 = TAB002.KEYID LEFT JOIN TAB009 ON TAB033.FLD002 = TAB009.KEYID LEFT JOIN TAB023 ON TAB033.FLD001 = TAB023.KEYID WHERE {0} GROUP BY TAB033.FLD_AD, TAB002.FLD001, TAB033.FLD006, TAB023.FLD_OM, TAB033.FLD001, TAB009.FLD_OM, TAB033.FLD002", strFilter), "TAB033") Then
                    If SW.GetDataDB(rsDetails, String.Format("SELECT FLD_AD, KEYID, FLD_ID, FLD_OM, FLD006, FLD001, FLD002 FROM TAB033 WHERE {0} ORDER BY FLD_ID", strFilter), "TAB033") Then
                        hasData = True
                    End If
                End If
            End If
        Else
            ' Ungrouped: the headers are the TAB002 rows referenced by the filtered objects'
            ' FLD006. The building rows are grouped on FLD006, FLD001 and FLD002 with their
            ' descriptions, and the detail rows feed the leaves.
            If SW.GetDataDB(rsGroups, String.Format("SELECT KEYID, FLD001 AS [HEADER] FROM TAB002 WHERE KEYID in (select FLD006 from TAB033 where {0}) ORDER BY FLD_ID", strFilter), "TAB002") Then
                strSQL2 = String.Format("SELECT TAB033.FLD006 AS TAB033_FLD006, TAB033.FLD001 AS TAB033_FLD001, TAB023.FLD_OM AS TAB033_FLD001_FLD_OM, TAB033.FLD002 AS TAB033_FLD002, TAB009.FLD_OM AS TAB033_FLD002_FLD_OM FROM TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB008 RIGHT JOIN TAB033 ON TAB008.KEYID = TAB033.FLD003) ON TAB023.KEYID = TAB033.FLD001) ON TAB009.KEYID = TAB033.FLD002 WHERE {0} GROUP BY TAB033.FLD006, TAB023.FLD_OM, TAB033.FLD001, TAB009.FLD_OM,  TAB033.FLD002", strFilter)
                If SW.GetDataDB(rsBuildings, strSQL2, "TAB033") Then
                    If SW.GetDataDB(rsDetails, String.Format("SELECT KEYID, FLD_ID, FLD_OM, FLD006, FLD001, FLD002 FROM TAB033 WHERE {0} ORDER BY FLD_ID", strFilter), "TAB033") Then
                        hasData = True
                    End If
                End If
            End If
        End If


        ' Each header row gets its own group and tree. In ungrouped mode it also gets an OOM_
        ' button whose Tag is the KEYID that UltraToolbarsManager1_ToolClick later uses as the
        ' FLD006 filter. Example: header KEYID 7 yields tool OOM_7 in the popup with Tag 7.
        If hasData Then
            For Each dr As DataRow In rsGroups.Rows
                If Not groupByPlaats Then
                    UltraToolbarsManager1.Tools.Add(New Infragistics.Win.UltraWinToolbars.ButtonTool("OOM_" & dr("KEYID").ToString))
                    With UltraToolbarsManager1.Tools("OOM_" & dr("KEYID").ToString)
                        .SharedProps.Caption = String.Format("{0}", dr("HEADER").ToString)
                        .Tag = dr("KEYID")
                    End With
                    tmpPopupTool.Tools.AddTool("OOM_" & dr("KEYID").ToString).Tag = dr("KEYID")
                End If
                buildNavGroup(dr("HEADER").ToString, rsBuildings, rsDetails, dr("KEYID").ToString)
            Next
            ' Expands the first group and collapses the last two; buildNavGroup inserts before the
            ' last two groups, so those remain the trailing designer groups.
            NavigatorBar.Groups(0).Expanded = True
            NavigatorBar.Groups(NavigatorBar.Groups.Count - 1).Expanded = False
            NavigatorBar.Groups(NavigatorBar.Groups.Count - 2).Expanded = False
        End If

        ' List definitions come from TBU015 ordered first by FLU004. createListsTree needs that
        ' order because it starts a new header node whenever FLU004 differs from the previous row.
        If SW.GetDataDB(rsGroups, String.Format("SELECT KEYID, FLD_OM, FLU001, FLU004, FLU008, ISNULL(FLU013,'') as FLU013 FROM TBU015 WHERE FLU007 in ('1', '3') AND NOT FLU001 IN ('6','7','8','C') ORDER BY FLU004, FLU010", SAMConfig.CurrentOrganisation.Id, SAMConfig.CurrentOrganisation.BaseId), "TBU015") Then
            buildListsGroup(rsGroups)
        End If


    End Sub

    ''' <summary>
    ''' Offline counterpart of buildNavigator: reads the offline XML file named in the registry and
    ''' builds, per soort, a group whose tree has plaats nodes, optional wijk nodes and one leaf per
    ''' object. Trees and nodes are looked up before they are created, so objects with the same
    ''' soort, plaats or wijk share nodes even when they are not adjacent in the file.
    ''' </summary>
    Private Sub buildNavigatorFromXML()
        ' The x strings mark that there is no current group, plaats or wijk yet, so the first
        ' record starts new ones.
        Dim strGroup As String = "x"
        Dim xmlDoc As New XmlDocument
        Dim xmlList As XmlElement
        Dim xmlInspection As XmlElement
        Dim navGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraTree1 As New Infragistics.Win.UltraWinTree.UltraTree

        Dim naam As String = "x"
        Dim wijk As String = "x"
        Dim naamNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim tmpNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim parentNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        ' The file path is the OfflineFileName value under the per-organisation registry subkey,
        ' which is the base key plus its Organisation value.
        xmlDoc.Load(ReadCUString("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "OfflineFileName", ""))
        xmlList = xmlDoc.DocumentElement
        ' Each object element under an inspection becomes one leaf, and its fields are read by
        ' their name attribute.
        For Each xmlInspection In xmlList.SelectNodes("inspection/object")
            If strGroup <> xmlInspection.SelectSingleNode("fields/field[@name='soortdesc']").InnerText Then
                ' A tree already registered for this soort is reused, so a soort that comes up
                ' again later in the file adds to its existing group.
                If navigationTrees.Contains(xmlInspection.SelectSingleNode("fields/field[@name='soort']").InnerText) Then
                    UltraTree1 = navigationTrees.Item(xmlInspection.SelectSingleNode("fields/field[@name='soort']").InnerText)
                Else
                    navGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
                    UltraTree1 = New Infragistics.Win.UltraWinTree.UltraTree
                    navGroup.Text = xmlInspection.SelectSingleNode("fields/field[@name='soortdesc']").InnerText
                    navGroup.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmoothBoxCaptionArea
                    ' Inserted before the last two groups, as buildNavGroup does, so the trailing
                    ' designer groups stay at the end.
                    NavigatorBar.Groups.Insert(NavigatorBar.Groups.Count - 2, navGroup)
                    navGroup.Expanded = False

                    navGroup.Container.Controls.Add(UltraTree1)
                    UltraTree1.Dock = DockStyle.Fill
                    UltraTree1.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.Windows8
                    navigationTrees.Add(UltraTree1, xmlInspection.SelectSingleNode("fields/field[@name='soort']").InnerText)
                    AddHandler UltraTree1.MouseClick, AddressOf UltraTree_OfflineMouseClick
                    UltraTree1.Nodes.Clear()
                End If


                strGroup = xmlInspection.SelectSingleNode("fields/field[@name='soortdesc']").InnerText
                naam = "x"
                wijk = "x"
            End If

            ' A new plaats resets wijk, so the next record's wijk is compared afresh under this
            ' plaats.
            If xmlInspection.SelectSingleNode("fields/field[@name='plaats']").InnerText <> naam Then
                naam = xmlInspection.SelectSingleNode("fields/field[@name='plaats']").InnerText
                If UltraTree1.Nodes.Exists(naam) Then
                    tmpNode = UltraTree1.Nodes.Item(naam)
                Else
                    tmpNode = UltraTree1.Nodes.Add(naam, naam)
                    tmpNode.Override.NodeAppearance.FontData.SizeInPoints = 11
                    tmpNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    tmpNode.Expanded = True
                End If
                naamNode = tmpNode
                parentNode = tmpNode
                wijk = "x"
            End If

            ' A non-empty wijk that differs from the current one selects or creates its child
            ' node. The node is keyed by plaats plus wijk, so equal wijk names in different plaats
            ' stay apart: plaats A with wijk B gives key AB. An empty wijk puts the leaf straight
            ' under the plaats node.
            If If(xmlInspection.SelectSingleNode("fields/field[@name='wijk']").InnerText.Length > 0, xmlInspection.SelectSingleNode("fields/field[@name='wijk']").InnerText <> wijk, False) Then
                wijk = xmlInspection.SelectSingleNode("fields/field[@name='wijk']").InnerText
                If naamNode.Nodes.Exists(naam & wijk) Then
                    tmpNode = naamNode.Nodes.Item(naam & wijk)
                Else
                    tmpNode = naamNode.Nodes.Add(naam & wijk, wijk)
                    tmpNode.Override.NodeAppearance.FontData.SizeInPoints = 10
                    tmpNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    tmpNode.Expanded = True
                End If
                parentNode = tmpNode
            ElseIf xmlInspection.SelectSingleNode("fields/field[@name='wijk']").InnerText.Length = 0 Then
                parentNode = naamNode
                wijk = "x"
            End If

            ' Leaf text is key - description. The Tag is the parent inspection element, not the
            ' object, because OpenOfflineInspection reads the id field and the object/fields paths
            ' relative to that element.
            tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
            tmpNode.Text = String.Format("{0} - {1}", xmlInspection.SelectSingleNode("fields/field[@name='key']").InnerText, xmlInspection.SelectSingleNode("fields/field[@name='description']").InnerText)
            tmpNode.Tag = xmlInspection.ParentNode
            parentNode.Nodes.Add(tmpNode)
            parentNode.Expanded = False
        Next

    End Sub
    ''' <summary>
    ''' Tag payload for list-tree leaves: Id is the TBU015 KEYID, or -1 for the inspection analysis
    ''' entry, and Tooltip is shown on hover. The fields are untyped, so they hold whatever the
    ''' constructor receives.
    ''' </summary>
    Private Class nodeTag
        Public Id
        Public Tooltip
        Public Sub New(ByVal id As Integer, ByVal toolTip As String)
            Me.Id = id
            Me.Tooltip = toolTip
        End Sub
    End Class


    ''' <summary>
    ''' Creates the Overzichten group at index 2 with a tree of configured lists. The Tag Lists lets
    ''' NavigatorBar_GroupClick bring the window container forward when the group is clicked.
    ''' </summary>
    Private Sub buildListsGroup(ByRef rsDetails As DataTable)
        Dim tmpUltraExplorerBarGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim tmpTree As Infragistics.Win.UltraWinTree.UltraTree
        Dim nWaitCursor As New WaitCursor(Me)

        tmpUltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup

        tmpTree = New Infragistics.Win.UltraWinTree.UltraTree()
        tmpTree.StyleSetName = "NavigatorTree"

        tmpUltraExplorerBarGroup.Tag = "Lists"
        tmpUltraExplorerBarGroup.Text = "Overzichten"
        tmpUltraExplorerBarGroup.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmoothBoxCaptionArea

        NavigatorBar.Groups.Insert(2, tmpUltraExplorerBarGroup)
        tmpUltraExplorerBarGroup.Expanded = False
        createListsTree(tmpTree, rsDetails)

        tmpUltraExplorerBarGroup.Container.Controls.Add(tmpTree)
        tmpTree.Dock = DockStyle.Fill
        tmpTree.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.Windows8
        ' A click opens the list behind the leaf's nodeTag, and hovering shows its tooltip.
        AddHandler tmpTree.MouseClick, AddressOf ListsTree_MouseClick
        AddHandler tmpTree.MouseEnterElement, AddressOf ListsTree_MouseEnter
    End Sub

    ''' <summary>
    ''' Only leaves carry a nodeTag, so header nodes have no Tag and are ignored. The Id is
    ''' converted to Integer for openList, where -1 opens the analysis view.
    ''' </summary>
    Private Sub ListsTree_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim tmpTree As Infragistics.Win.UltraWinTree.UltraTree
        Dim tmpNode As Infragistics.Win.UltraWinTree.UltraTreeNode

        tmpTree = CType(sender, Infragistics.Win.UltraWinTree.UltraTree)
        tmpNode = tmpTree.GetNodeFromPoint(e.X, e.Y)

        If Not tmpNode Is Nothing Then
            If Not tmpNode.Tag Is Nothing Then
                openList(CType(CType(tmpNode.Tag, FormMain.nodeTag).Id, Integer))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shows the hovered leaf's tooltip when the pointer enters node text, and hides it on any
    ''' other element. Header nodes have no nodeTag, so reading Tooltip on them throws, and the
    ''' empty Catch leaves the tooltip as it was.
    ''' </summary>
    Private Sub ListsTree_MouseEnter(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs)
        Dim nodePoint As Point
        Dim tmpNode As Infragistics.Win.UltraWinTree.UltraTreeNode

        Try
            If TypeOf e.Element Is Infragistics.Win.UltraWinTree.NodeTextUIElement Then
                nodePoint = New Point(e.Element.Rect.X, e.Element.Rect.Y)
                ' The node is found from the top-left corner of the text element; sender is used
                ' late-bound as the tree.
                tmpNode = sender.GetNodeFromPoint(nodePoint)
                If Not tmpNode Is Nothing Then
                    If CType(tmpNode.Tag, FormMain.nodeTag).Tooltip.length() > 0 Then
                        Dim ttip As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(CType(tmpNode.Tag, FormMain.nodeTag).Tooltip, Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.True)
                        UltraToolTipManager1.SetUltraToolTip(sender, ttip)
                        UltraToolTipManager1.ShowToolTip(sender)
                    End If
                End If
            Else
                UltraToolTipManager1.HideToolTip()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the tree from TBU015 rows, which must be ordered by FLU004: each new FLU004 value
    ''' opens a bold header, and each row adds a leaf under the current header. Leaves are hidden
    ''' rather than dropped when the user lacks the needed authorization. Returns the tree it was
    ''' given.
    ''' </summary>
    Private Function createListsTree(ByRef tree As Infragistics.Win.UltraWinTree.UltraTree, ByRef rsDetails As DataTable) As Object
        Dim tmpNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim parentNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim groupNode As String = ""

        tree.Nodes.Clear()
        For Each dr As DataRow In rsDetails.Rows
            If dr("FLU004") <> groupNode Then
                groupNode = dr("FLU004")
                tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
                tmpNode.Text = dr("FLU004")
                tmpNode.Override.NodeAppearance.FontData.SizeInPoints = 11
                tmpNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                tmpNode.Expanded = True
                tree.Nodes.Add(tmpNode)
                parentNode = tmpNode
                ' The Inspecties header gets an extra Inspectie analyse leaf with Id -1, visible
                ' only to Configuration members.
                If parentNode.Text = "Inspecties" Then
                    tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
                    tmpNode.Text = "Inspectie analyse"
                    tmpNode.Tag = New nodeTag(-1, "Hiermee kunnen inspecties details worden geanalyseerd")
                    tmpNode.Visible = IsMemberOf("Configuration", 0)
                    parentNode.Nodes.Add(tmpNode)
                End If
            End If
            tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
            tmpNode.Text = dr("FLD_OM").ToString
            ' A non-null FLU008 names the authorization code directly. Rows of type 1 are also
            ' hidden when a supplier is set (Id not 0) and that supplier has object kinds.
            If Not IsDBNull(dr("FLU008")) Then
                If Not HasWinAuthorizationFromCache(1, dr("FLU008")) Then
                    tmpNode.Visible = False
                End If
                If dr("FLU001") = "1" AndAlso (SAMConfig.CurrentSupplier.Id <> 0 And SAMConfig.CurrentSupplier.ObjectSoort.Count > 0) Then
                    tmpNode.Visible = False
                End If
            Else
                ' Without FLU008 the list type decides: type 1 stays visible, types 3, 4, 2, 5, 9
                ' and B each need a fixed authorization, and any other type stays visible.
                Select Case dr("FLU001")
                    Case "1"
                    Case "3"
                        If Not HasWinAuthorizationFromCache(1, "FRA033") Then
                            tmpNode.Visible = False
                        End If
                    Case "4"
                        If Not HasWinAuthorizationFromCache(1, "FRU005") Then
                            tmpNode.Visible = False
                        End If
                    Case "2"
                        If Not HasWinAuthorizationFromCache(1, "FRA028") Then
                            tmpNode.Visible = False
                        End If
                    Case "5"
                        If Not HasWinAuthorizationFromCache(1, "FRA050") Then
                            tmpNode.Visible = False
                        End If
                    Case "9"
                        If Not HasWinAuthorizationFromCache(1, "FRA057") Then
                            tmpNode.Visible = False
                        End If
                    Case "B"
                        If Not HasWinAuthorizationFromCache(1, "FRU044") Then
                            tmpNode.Visible = False
                        End If
                End Select
            End If
            ' FLU013 arrives as an empty string instead of NULL because of ISNULL in the query, so
            ' ListsTree_MouseEnter skips the tooltip for rows that have none.
            tmpNode.Tag = New nodeTag(dr("KEYID"), dr("FLU013"))

            parentNode.Nodes.Add(tmpNode)
        Next

        createListsTree = tree
    End Function
    ''' <summary>
    ''' Adds one object group with its tree and registers the tree in navigationTrees under soort,
    ''' the header KEYID, for RebuildNavigationTree. The rsGroups parameter receives the building
    ''' rows, which createAvailableTree narrows by soort.
    ''' </summary>
    Private Sub buildNavGroup(ByVal header As String, ByRef rsGroups As DataTable, ByRef rsDetails As DataTable, ByVal soort As String)
        Dim tmpUltraExplorerBarGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim tmpTree As Infragistics.Win.UltraWinTree.UltraTree
        Dim nWaitCursor As New WaitCursor(Me)

        tmpUltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        tmpTree = New Infragistics.Win.UltraWinTree.UltraTree()

        tmpUltraExplorerBarGroup.Text = header
        tmpUltraExplorerBarGroup.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmoothBoxCaptionArea

        ' Count - 2 keeps each new group ahead of the last two groups.
        NavigatorBar.Groups.Insert(NavigatorBar.Groups.Count - 2, tmpUltraExplorerBarGroup)
        tmpUltraExplorerBarGroup.Expanded = False
        createAvailableTree(tmpTree, rsGroups, rsDetails, soort)

        tmpUltraExplorerBarGroup.Container.Controls.Add(tmpTree)
        tmpTree.Dock = DockStyle.Fill
        tmpTree.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.Windows8
        navigationTrees.Add(tmpTree, soort)
        AddHandler tmpTree.MouseClick, AddressOf UltraTree_MouseClick

    End Sub


    ''' <summary>
    ''' Closes the object window that OpenObject opened for this key, using the same O prefix.
    ''' </summary>
    Public Sub CloseObjectWindow(ByVal key As String)
        windowContainer.CloseWindow("O" & key)
    End Sub

    ''' <summary>
    ''' Refills one existing object tree in place. The tree is looked up in navigationTrees by
    ''' plaats when grouping by Admins, otherwise by soort; a missing key makes Collection.Item
    ''' throw, which is caught and leaves tmpTree Nothing. The queries are narrowed to that key, and
    ''' the tree is rebuilt only when both succeed and the tree exists.
    ''' </summary>
    Public Sub RebuildNavigationTree(ByVal soort As String, ByVal plaats As String)
        Dim tmpTree As Infragistics.Win.UltraWinTree.UltraTree = Nothing
        Dim rsGroups As DataTable = Nothing
        Dim rsDetails As DataTable = Nothing
        Dim hasData As Boolean
        Dim nWaitCursor As New WaitCursor(Me)
        Dim strSQL2 As String
        Dim strFilter As String


        rsGroups = Nothing
        rsDetails = Nothing

        strFilter = "TAB033.FLU060 = '1'"
        LoadObjectFilter(strFilter)

        If groupByPlaats Then
            Try
                tmpTree = navigationTrees.Item(plaats)
            Catch ex As Exception

            End Try
            ' In this branch plaats filters on TAB033.FLD001, and the rows carry the TAB002
            ' descriptions that createAvailableTree needs for its top level.
            strSQL2 = String.Format("SELECT TAB033.FLD001 AS TAB033_FLD001, TAB023.FLD_OM AS TAB033_FLD001_FLD_OM, TAB033.FLD006 AS TAB033_FLD006, TAB002.FLD001 AS TAB033_FLD006_FLD_OM, TAB033.FLD002 AS TAB033_FLD002, TAB009.FLD_OM AS TAB033_FLD002_FLD_OM FROM TAB023 RIGHT JOIN (TAB009 RIGHT JOIN (TAB002 RIGHT JOIN (TAB008 RIGHT JOIN TAB033 ON TAB008.KEYID = TAB033.FLD003) ON TAB002.KEYID = TAB033.FLD006) ON TAB009.KEYID = TAB033.FLD002) ON TAB023.KEYID = TAB033.FLD001 WHERE TAB033.FLD001 = {0} AND {1} GROUP BY TAB033.FLD001, TAB023.FLD_OM, TAB002.FLD001, TAB033.FLD006, TAB009.FLD_OM,  TAB033.FLD002", plaats, strFilter)
            If SW.GetDataDB(rsGroups, strSQL2, "TAB033") Then
                If SW.GetDataDB(rsDetails, String.Format("SELECT KEYID, FLD_ID, FLD_OM, FLD006, FLD001, FLD002 FROM TAB033 WHERE FLD001 = {0} AND {1} ORDER BY FLD_ID", plaats, strFilter), "TAB033") Then
                    hasData = True
                End If
            End If
        Else
            Try
                tmpTree = navigationTrees.Item(soort)
            Catch ex As Exception

            End Try
            strSQL2 = String.Format("SELECT TAB033.FLD006 AS TAB033_FLD006, TAB033.FLD001 AS TAB033_FLD001, TAB023.FLD_OM AS TAB033_FLD001_FLD_OM, TAB033.FLD002 AS TAB033_FLD002, TAB009.FLD_OM AS TAB033_FLD002_FLD_OM FROM TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB008 RIGHT JOIN TAB033 ON TAB008.KEYID = TAB033.FLD003) ON TAB023.KEYID = TAB033.FLD001) ON TAB009.KEYID = TAB033.FLD002 WHERE TAB033.FLD006 = {0} AND {1} GROUP BY TAB033.FLD006, TAB023.FLD_OM, TAB033.FLD001, TAB009.FLD_OM,  TAB033.FLD002", soort, strFilter)
            If SW.GetDataDB(rsGroups, strSQL2, "TAB033") Then
                If SW.GetDataDB(rsDetails, String.Format("SELECT KEYID, FLD_ID, FLD_OM, FLD006, FLD001, FLD002 FROM TAB033 WHERE FLD006 = {0} AND {1} ORDER BY FLD_ID", soort, strFilter), "TAB033") Then
                    hasData = True
                End If
            End If
        End If
        ' No soort is passed, so createAvailableTree uses every returned row instead of selecting
        ' them by header.
        If hasData And Not tmpTree Is Nothing Then
            createAvailableTree(tmpTree, rsGroups, rsDetails)
        End If
    End Sub

    ''' <summary>
    ''' The factories run only when AddWindow is reached, so a window that already exists keeps its
    ''' control.
    ''' </summary>
    Private Function createBrowser() As WebBrowser
        Dim tmpWebBrowser As New WebBrowser

        tmpWebBrowser.Dock = DockStyle.Fill
        createBrowser = tmpWebBrowser
    End Function
    ''' <summary>
    ''' Picture box for local image files; MaintainAspectRatio keeps the image undistorted while it
    ''' is docked to fill.
    ''' </summary>
    Private Function createPictureBox() As UltraPictureBox
        Dim pb As New UltraPictureBox
        pb.MaintainAspectRatio = True
        pb.Dock = DockStyle.Fill
        createPictureBox = pb
    End Function

    ''' <summary>
    ''' Shows a URL in window Id and creates the window on first use. Local image files open in a
    ''' picture box and anything else in a WebBrowser. When the Id already exists its control is
    ''' reused and only the content changes, so Title and HideCloseButton matter only when the
    ''' window is created.
    ''' </summary>
    Public Sub OpenBrowser(ByVal Id As String, ByVal Title As String, ByVal url As String, Optional ByVal HideCloseButton As Boolean = False)
        Dim tmpWebBrowser As WebBrowser
        Dim tmpPictureBox As UltraPictureBox
        Dim isImage As Boolean
        Dim strExt As String
        Dim b() As Byte
        Dim ms As MemoryStream

        ' Only paths containing a drive separator count as local, and the last dot-separated
        ' token, lowercased, decides the type. Example: C:\pics\a.PNG gives png and opens as an
        ' image, while an http address never does.
        If url.Contains(":\") Then
            strExt = url.GetLastToken("."c).ToLower
            If strExt = "jpg" OrElse strExt = "bmp" OrElse strExt = "png" OrElse strExt = "gif" Then
                isImage = True
            End If
        End If
        If isImage Then
            If Not windowContainer.WindowExists(Id) Then
                windowContainer.AddWindow(Id, Title, createPictureBox, HideCloseButton)
            End If
            tmpPictureBox = windowContainer.GetWindowObject(Id)
            ' The whole file is read into memory and the reader is closed before decoding, so the
            ' file is not held open. The MemoryStream stays with the image, which needs its source
            ' stream for as long as the image exists.
            Dim fs As New BinaryReader(File.OpenRead(url))
            b = fs.ReadBytes(fs.BaseStream.Length)
            fs.Close()
            ms = New MemoryStream(b, 0, b.Length)
            tmpPictureBox.Image = Image.FromStream(ms)
        Else
            If Not windowContainer.WindowExists(Id) Then
                windowContainer.AddWindow(Id, Title, createBrowser, HideCloseButton)
            End If
            tmpWebBrowser = windowContainer.GetWindowObject(Id)
            tmpWebBrowser.Navigate(url)
            tmpWebBrowser.ScriptErrorsSuppressed = True
        End If
        windowContainer.ShowWindow(Id)
    End Sub

    ''' <summary>
    ''' Adds the GIS map window once, and the PDOK window once when SHOWPDOK is 1. The map controls
    ''' are created on first need and kept in fields, so a window that is added again gets the same
    ''' instances.
    ''' </summary>
    Private Sub createMap()
        If Not windowContainer.WindowExists("GIS") Then
            If MapForm Is Nothing Then
                MapForm = New ObjectsOnMap
                MapForm.Dock = DockStyle.Fill
                ' MAPTYPE defaults to 32 when unset and is converted to Integer for the map.
                MapForm.MapType = GetAdminInfo("MAPTYPE", "32").ToInteger
            End If

            windowContainer.AddWindow("GIS", "Kaart", MapForm)
        End If
        If GetAdminInfo("SHOWPDOK", "0") = "1" Then
            If Not windowContainer.WindowExists("PDOK") Then
                If PDOKMap Is Nothing Then
                    PDOKMap = New PDOKMapControl
                    PDOKMap.Dock = DockStyle.Fill
                End If
                windowContainer.AddWindow("PDOK", "PDOKaart", PDOKMap)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects and shows the GIS tab by key in the container's tab control, then raises the
    ''' container above other content in the panel.
    ''' </summary>
    Private Sub showMap()
        With windowContainer.UltraTabControl1.Tabs.Item("GIS")
            .Selected = True
            .Visible = True
        End With
        windowContainer.BringToFront()

    End Sub
    ''' <summary>
    ''' Each OpenMap overload ensures the map windows exist, loads both maps with its own selection
    ''' (one key, a list of keys, or key 0) and selects the GIS tab.
    ''' </summary>
    Public Sub OpenMap(ByVal key As Integer)
        Dim watch As New Stopwatch
        Dim nWaitCursor As New WaitCursor(Me)
        watch.Start()
        createMap()
        If Not MapForm Is Nothing Then
            MapForm.LoadData(key, False)
        End If
        If Not PDOKMap Is Nothing Then
            PDOKMap.LoadData(key)
        End If
        showMap()
        watch.Stop()
    End Sub
    ''' <summary>
    ''' Used by the toolbar map buttons and by multi-result searches; both maps get the same list of
    ''' keys.
    ''' </summary>
    Public Sub OpenMap(ByRef keys As ArrayList)
        Dim nWaitCursor As New WaitCursor(Me)
        createMap()
        If Not MapForm Is Nothing Then
            MapForm.LoadData(keys)
        End If
        If Not PDOKMap Is Nothing Then
            PDOKMap.LoadData(keys)
        End If
        showMap()
    End Sub

    ''' <summary>
    ''' Loads key 0, and only the GIS map receives correctZoomLevel. Startup passes True, and the
    ''' map buttons pass False.
    ''' </summary>
    Public Sub OpenMap(ByVal correctZoomLevel As Boolean)
        Dim nWaitCursor As New WaitCursor(Me)
        createMap()
        If Not MapForm Is Nothing Then
            MapForm.LoadData(0, correctZoomLevel)
        End If
        If Not PDOKMap Is Nothing Then
            PDOKMap.LoadData(0)
        End If
        showMap()
    End Sub

    Public Sub OpenOfflineInspection(ByRef xmlInspection As XmlElement)
        Dim inspectionPage As ObjectInspectionV2Ctrl
        Dim natKey As String
        Dim nWaitCursor As New WaitCursor(Me)

        If windowContainer Is Nothing Then
            windowContainer = New WindowContainerCtrl
            windowContainer.Dock = DockStyle.Fill
            Panel1.ClientArea.Controls.Add(windowContainer)
        End If
        natKey = xmlInspection.SelectSingleNode("fields/field[@name='id']").InnerText
        If Not windowContainer.WindowExists("I" & natKey) Then
            inspectionPage = New ObjectInspectionV2Ctrl
            inspectionPage.Dock = DockStyle.Fill
            windowContainer.AddWindow("I" & natKey, "Offline Inspecties", inspectionPage)
            inspectionPage.LoadData(xmlInspection)
            windowContainer.SetWindowTitle("I" & natKey, xmlInspection.SelectSingleNode("object/fields/field[@name='key']").InnerText)
            windowContainer.SetWindowTooltip("I" & natKey, xmlInspection.SelectSingleNode("object/fields/field[@name='description']").InnerText)
            inspectionPage.BringToFront()
        End If
        windowContainer.ShowWindow("I" & natKey)
        windowContainer.BringToFront()

    End Sub

    ''' <summary>
    ''' Single DASHBOARD window, created only under version 1; ShowWindow and BringToFront run on
    ''' every call.
    ''' </summary>
    Public Sub OpenDashboard()
        Dim tmpKey As String
        Dim tmpForm As DashboardCtrl
        Dim nWaitCursor As New WaitCursor(Me)

        If windowContainer Is Nothing Then
            windowContainer = New WindowContainerCtrl
            windowContainer.Dock = DockStyle.Fill
            Panel1.ClientArea.Controls.Add(windowContainer)
        End If
        tmpKey = "DASHBOARD"
        If Not windowContainer.WindowExists(tmpKey) Then
            If SAMConfig.Version = 1 Then
                tmpForm = New DashboardCtrl
                tmpForm.Dock = DockStyle.Fill
                windowContainer.AddWindow(tmpKey, "Dashboard", tmpForm)
                windowContainer.SetWindowTitle(tmpKey, "Dashboard")
                tmpForm.BringToFront()
            End If
        End If
        windowContainer.ShowWindow(tmpKey)
        windowContainer.BringToFront()

    End Sub
    ''' <summary>
    ''' One window per configId (CONFIG0 to CONFIG6 from the buttons below), created only under
    ''' version 1. Title and tooltip both come from GetTitle, which is read after loadData so it
    ''' reflects the loaded configuration.
    ''' </summary>
    Public Sub OpenConfig(ByVal configId As Integer)
        Dim tmpKey As String
        Dim tmpForm As ConfigForm
        Dim nWaitCursor As New WaitCursor(Me)

        If windowContainer Is Nothing Then
            windowContainer = New WindowContainerCtrl
            windowContainer.Dock = DockStyle.Fill
            Panel1.ClientArea.Controls.Add(windowContainer)
        End If
        tmpKey = "CONFIG" & configId
        If Not windowContainer.WindowExists(tmpKey) Then
            If SAMConfig.Version = 1 Then
                tmpForm = New ConfigForm
                tmpForm.Dock = DockStyle.Fill
                windowContainer.AddWindow(tmpKey, "Configuratie", tmpForm)
                tmpForm.loadData(configId)
                Dim t As String = tmpForm.GetTitle
                windowContainer.SetWindowTitle(tmpKey, t)
                windowContainer.SetWindowTooltip(tmpKey, tmpForm.GetTitle)
                tmpForm.BringToFront()
            End If
        End If
        windowContainer.ShowWindow(tmpKey)
        windowContainer.BringToFront()

    End Sub
    ''' <summary>
    ''' Opens an object window under O plus key, or brings the existing one forward. The optional
    ''' ids go to the form's data load; pumpID and ticketID are passed only for version 1.
    ''' </summary>
    Public Sub OpenObject(ByVal key As String, Optional ByVal failureID As Integer = 0, Optional ByVal inspectionID As Integer = 0, Optional ByVal pumpID As Integer = 0, Optional ByVal ticketID As Integer = 0)
        Dim natKey As String
        Dim tmpForm As ObjectForm
        Dim tmpForm1 As ObjectFormCiviel
        Dim tmpTitle As String
        Dim nWaitCursor As New WaitCursor(Me)

        If windowContainer Is Nothing Then
            windowContainer = New WindowContainerCtrl
            windowContainer.Dock = DockStyle.Fill
            Panel1.ClientArea.Controls.Add(windowContainer)
        End If
        natKey = "O" & key
        If Not windowContainer.WindowExists(natKey) Then

            ' An empty key means a new object: a fresh GUID makes the window id unique, so several
            ' new-object windows can be open at the same time.
            If key.Length = 0 Then
                Dim myUUID As Guid = Guid.NewGuid()
                natKey = "O" & myUUID.ToString
            End If

            ' Version 1 loads the tab pages and data before the form is hosted, and adds the
            ' window only when LoadData returns True; otherwise it reports that the object was
            ' removed. The other version hosts the form first and then loads it.
            If SAMConfig.Version = 1 Then
                tmpForm = New ObjectForm

                tmpForm.Dock = DockStyle.Fill
                tmpForm.LoadTabPages()

                If tmpForm.LoadData(key, failureID, inspectionID, pumpID, ticketID) = True Then
                    windowContainer.AddWindow(natKey, key, tmpForm)

                    tmpTitle = tmpForm.GetTitle
                    ' The tab title keeps the part of GetTitle before the first ' - ', and the
                    ' tooltip keeps the full title. Example: '1042 - North station' gives the tab
                    ' title '1042'.
                    tmpTitle = tmpTitle.Left(tmpTitle.IndexOf(" - "))
                    windowContainer.SetWindowTitle(natKey, tmpTitle)
                    windowContainer.SetWindowTooltip(natKey, tmpForm.GetTitle)
                    tmpForm.BringToFront()
                Else
                    MsgBox("Deze voorziening is verwijderd.")
                End If
            Else
                tmpForm1 = New ObjectFormCiviel
                tmpForm1.Dock = DockStyle.Fill
                windowContainer.AddWindow(natKey, key, tmpForm1)
                tmpForm1.LoadTabPages()
                tmpForm1.loadData(key, failureID, inspectionID)
                tmpTitle = tmpForm1.GetTitle
                tmpTitle = tmpTitle.Left(tmpTitle.IndexOf(" - "))
                windowContainer.SetWindowTitle(natKey, tmpTitle)
                windowContainer.SetWindowTooltip(natKey, tmpForm1.GetTitle)
                tmpForm1.BringToFront()
            End If
        End If
        windowContainer.ShowWindow(natKey)
        windowContainer.BringToFront()


    End Sub




    ''' <summary>
    ''' Single Docs window for general documents; the documents are loaded before the window is
    ''' added.
    ''' </summary>
    Public Sub OpenDocuments()
        Dim tmpKey As String
        Dim tmpForm As DocsForm
        Dim nWaitCursor As New WaitCursor(Me)

        If windowContainer Is Nothing Then
            windowContainer = New WindowContainerCtrl
            windowContainer.Dock = DockStyle.Fill
            Panel1.ClientArea.Controls.Add(windowContainer)
        End If
        tmpKey = "Docs"
        If Not windowContainer.WindowExists(tmpKey) Then
            tmpForm = New DocsForm
            tmpForm.Dock = DockStyle.Fill
            tmpForm.LoadDocuments()
            windowContainer.AddWindow(tmpKey, "Documenten", tmpForm)
            windowContainer.SetWindowTitle(tmpKey, "Documenten")
            windowContainer.SetWindowTooltip(tmpKey, "Algemene documenten")
            tmpForm.BringToFront()
        End If
        windowContainer.ShowWindow(tmpKey)
        windowContainer.BringToFront()

    End Sub


    ''' <summary>
    ''' Fills a navigator tree from building rows and detail rows. Levels: a TAB002 description node
    ''' in grouped mode, the building (FLD001 description), the street (FLD002 description, when not
    ''' null), and object leaves. A level node starts only when its description differs from the
    ''' previous row's, so rows for the same building or street must be adjacent to share a node.
    ''' </summary>
    Private Sub createAvailableTree(ByRef tree As Infragistics.Win.UltraWinTree.UltraTree, ByRef rsGroups As DataTable, ByRef rsDetails As DataTable, Optional ByVal soort As String = "")
        Dim strGroup As String = "x"
        Dim strBuilding As String = "x"
        Dim strStreet As String = "x"
        Dim tmpNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim groupNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim buildingNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim parentNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        Dim tmpDrs As DataRow()
        Dim data

        tree.Nodes.Clear()

        ' With a soort, the building rows are first narrowed to that header: the Admin column when
        ' grouping by Admins, otherwise TAB033_FLD006. Soort 7 gives Admin = 7. Without a soort
        ' all rows are used.
        If soort.Length > 0 Then
            If groupByPlaats Then
                data = rsGroups.Select(String.Format("Admin = {0}", soort))
            Else
                data = rsGroups.Select(String.Format("TAB033_FLD006 = {0}", soort))
            End If
        Else
            data = rsGroups.Rows
        End If
        For Each dr As DataRow In data
            If groupByPlaats Then
                ' In grouped mode a new TAB002 description opens a top node and resets the
                ' building marker, so the next building starts fresh under it.
                If Not dr("TAB033_FLD006_FLD_OM").ToString = strGroup Then
                    strGroup = dr("TAB033_FLD006_FLD_OM").ToString
                    tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
                    tmpNode.Text = strGroup
                    tmpNode.Override.NodeAppearance.FontData.SizeInPoints = 11
                    tmpNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    tmpNode.Expanded = True

                    tree.Nodes.Add(tmpNode)
                    groupNode = tmpNode
                    parentNode = tmpNode
                    buildingNode = tmpNode
                    strBuilding = "x"
                End If
            End If
            ' A new building node resets the street marker and becomes the target for leaves until
            ' a street node appears.
            If Not dr("TAB033_FLD001_FLD_OM").ToString = strBuilding Then
                strBuilding = dr("TAB033_FLD001_FLD_OM").ToString
                tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
                tmpNode.Text = strBuilding
                tmpNode.Override.NodeAppearance.FontData.SizeInPoints = 11
                tmpNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                tmpNode.Expanded = True
                If groupByPlaats Then
                    groupNode.Nodes.Add(tmpNode)
                Else
                    tree.Nodes.Add(tmpNode)
                End If
                parentNode = tmpNode
                buildingNode = tmpNode
                strStreet = "x"
            End If

            ' A null street description adds no street level; leaves then go to the current
            ' buildingNode.
            If Not IsDBNull(dr("TAB033_FLD002_FLD_OM")) Then
                If Not dr("TAB033_FLD002_FLD_OM").ToString = strStreet Then
                    strStreet = dr("TAB033_FLD002_FLD_OM").ToString
                    tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
                    tmpNode.Text = strStreet
                    tmpNode.Override.NodeAppearance.FontData.SizeInPoints = 10
                    tmpNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    parentNode.Nodes.Add(tmpNode)
                    buildingNode = tmpNode
                End If
            End If

            ' The leaves for this row are the detail rows with the same FLD006, FLD001 and FLD002,
            ' sorted by FLD_ID. A null FLD002 becomes IS NULL because = NULL never matches.
            ' Example: 3, 7 and null give FLD006 = 3 AND FLD001 = 7 AND FLD002 IS NULL.
            tmpDrs = rsDetails.Select(String.Format("FLD006 = {0} AND FLD001 = {1} AND FLD002 {2}", dr("TAB033_FLD006").ToString, dr("TAB033_FLD001").ToString, If(IsDBNull(dr("TAB033_FLD002")), "IS NULL", "= " & dr("TAB033_FLD002").ToString)), "FLD_ID")
            If tmpDrs.Length > 0 Then
                For Each drDetails As DataRow In tmpDrs
                    tmpNode = New Infragistics.Win.UltraWinTree.UltraTreeNode
                    tmpNode.Text = String.Format("{0} - {1}", drDetails("FLD_ID").ToString, drDetails("FLD_OM").ToString)
                    ' The Tag is the object KEYID that UltraTree_MouseClick passes to OpenObject;
                    ' the leaf text is FLD_ID - FLD_OM.
                    tmpNode.Tag = drDetails("KEYID")
                    buildingNode.Nodes.Add(tmpNode)
                    buildingNode.Expanded = False
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Only the Overzichten group (Tag Lists) reacts, by bringing the window container forward.
    ''' </summary>
    Private Sub NavigatorBar_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles NavigatorBar.GroupClick
        If e.Group.Tag = "Lists" Then
            If Not windowContainer Is Nothing Then
                windowContainer.BringToFront()
            End If
        End If
    End Sub

    ''' <summary>
    ''' EditAppStyle opens the runtime style editor; any other item in the AppStyling group loads
    ''' the .isl file stored in its Tag.
    ''' </summary>
    Private Sub NavigatorBar_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles NavigatorBar.ItemClick

        Select Case e.Item.Key
            Case "EditAppStyle"
                AppStylistRuntime1.ShowRuntimeApplicationStylingEditor(Me, "Dynamic Styling Sample")
            Case Else
                If e.Item.Group.Key = "AppStyling" Then
                    loadStyle(e.Item.Tag)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Opens a multi-file upload dialog that starts in C:\Temp. Events raised while uploadDocuments
    ''' holds the dialog reach the handlers below, and clearing the field afterwards detaches them.
    ''' </summary>
    Public Sub UploadMainDocument()
        uploadDocuments = New Document(Me.Cursor)
        uploadDocuments.Title = "Open File"
        uploadDocuments.Filter = "All Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True
        uploadDocuments.Show()

        uploadDocuments = Nothing
    End Sub
    Private Sub uploadDocuments_AllDocumentsUploaded(ByVal documents As Integer) Handles uploadDocuments.AllDocumentsUploaded
        MsgBox(String.Format("Er zijn {0} bestand(en) geupload.", documents))
    End Sub

    ''' <summary>
    ''' The list factories below share one pattern: create the control, call Init with SW before
    ''' use, dock it to fill, and return it as ListCtrl so openList can handle them all alike.
    ''' </summary>
    Private Function loadListJobsCtrl() As ListCtrl
        Dim tmpListCtrl As ListJobsCtrl
        tmpListCtrl = New ListJobsCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListJobsCtrl = tmpListCtrl
    End Function

    Private Function loadListTicketsCtrl() As ListCtrl
        Dim tmpListCtrl As ListTicketsCtrl
        tmpListCtrl = New ListTicketsCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListTicketsCtrl = tmpListCtrl
    End Function

    Private Function loadListPumpsCtrl() As ListCtrl
        Dim tmpListCtrl As ListPumpsCtrl
        tmpListCtrl = New ListPumpsCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListPumpsCtrl = tmpListCtrl
    End Function

    Private Function loadListInspectionsCtrl() As ListCtrl
        Dim tmpListCtrl As ListInspectionsCtrl
        tmpListCtrl = New ListInspectionsCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListInspectionsCtrl = tmpListCtrl
    End Function

    Private Function loadListObjectsCtrl() As ListCtrl
        Dim tmpListCtrl As ListObjectsCtrl
        tmpListCtrl = New ListObjectsCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListObjectsCtrl = tmpListCtrl
    End Function
    ''' <summary>
    ''' The OHP list also takes the option string from TBU015.FLU012, which is empty when NULL.
    ''' </summary>
    Private Function loadListOHPCtrl(ByVal options As String) As ListCtrl
        Dim tmpListCtrl As ListOHPCtrl
        tmpListCtrl = New ListOHPCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.initOptions(options)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListOHPCtrl = tmpListCtrl
    End Function

    Private Function loadListCtrl() As ListCtrl
        Dim tmpListCtrl As ListCtrl
        tmpListCtrl = New ListCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListCtrl = tmpListCtrl
    End Function
    Private Function loadListBrlDetailsCtrl() As ListCtrl
        Dim tmpListCtrl As ListBRLDetailsCtrl
        tmpListCtrl = New ListBRLDetailsCtrl
        tmpListCtrl.Init(SW)
        tmpListCtrl.Dock = DockStyle.Fill
        loadListBrlDetailsCtrl = tmpListCtrl
    End Function


    ''' <summary>
    ''' Shows several object keys in one map list under the fixed window id S-. An existing S-
    ''' window is closed first, so its content is replaced rather than reused.
    ''' </summary>
    Private Sub openListViewMap(ByVal keys As ArrayList)
        Dim tmpList As ListViewMap


        If windowContainer.WindowExists("S-") Then
            windowContainer.CloseWindow("S-")
        End If

        tmpList = New ListViewMap
        tmpList.Dock = DockStyle.Fill
        tmpList.LoadData(keys)
        windowContainer.AddWindow("S-", "Zoekscherm", tmpList)
        windowContainer.SetWindowTooltip("S-", "Zoeken resultaten voor ")
        windowContainer.ShowWindow("S-")
    End Sub

    ''' <summary>
    ''' Lists the objects matching searchFilter in a window keyed S- plus the search text. Repeating
    ''' a search closes the earlier window, so the list is rebuilt. The filter is placed in the
    ''' WHERE clause next to the active-object condition.
    ''' </summary>
    Private Sub openSearchListObjects(ByVal searchFilter As String, ByVal searchValue As String)
        Dim tmpList As ListCtrl
        Dim strSQL As String


        If windowContainer.WindowExists("S-" & searchValue) Then
            windowContainer.CloseWindow("S-" & searchValue)
        End If


        tmpList = loadListObjectsCtrl()

        strSQL = "SELECT TAB033.KEYID AS KEYID, TAB033.FLD_ID AS Object, TAB033.FLD_OM AS Omschrijving, TAB033.FLU001 AS Huisnummer, TAB033.FLD013 AS [Bouwjaar] FROM TAB033 WHERE TAB033.FLU060 = '1' AND ({0}) ORDER BY TAB033.FLD_ID"
        strSQL = String.Format(strSQL, searchFilter)

        tmpList.IsCustomizable = False
        tmpList.LoadList(strSQL, "TAB033")
        windowContainer.AddWindow("S-" & searchValue, "Zoekscherm", tmpList)
        windowContainer.SetWindowTooltip("S-" & searchValue, "Zoeken resultaten voor " & searchValue)
        windowContainer.ShowWindow("S-" & searchValue)

    End Sub
    ''' <summary>
    ''' Opens list id in window L plus id, or shows it if it is already open. A positive id reads
    ''' its TBU015 row, picks a list control by FLU001 and loads its SQL; -1 opens the inspection
    ''' analysis view. If the row cannot be read, no control is made and no window is added.
    ''' </summary>
    Private Sub openList(ByVal id As Integer)
        Dim tmpList As ListCtrl = Nothing
        Dim strSQL As String
        Dim rsDetails As DataRow = Nothing
        Dim tmpTitle As String
        Dim nWaitCursor As New WaitCursor(Me)


        tmpTitle = ""
        If Not windowContainer.WindowExists("L" & id.ToString) Then
            If id > 0 Then
                If SW.GetDataDB(rsDetails, String.Format("SELECT *, ISNULL(FLU012,'') as Options  FROM TBU015 WHERE TBU015.KEYID = {0}", id.ToString), "TBU015") Then
                    ' FLU001 selects the control: 2 OHP with options, 3 objects, 4 inspections, 5
                    ' and 9 jobs, A pumps, B tickets, and anything else the generic list. FLU006 =
                    ' 2 makes the objects and pumps lists customizable.
                    Select Case rsDetails("FLU001")
                        Case "2"
                            tmpList = loadListOHPCtrl(rsDetails("Options"))
                        Case "3"
                            tmpList = loadListObjectsCtrl()
                            If rsDetails("FLU006") = "2" Then
                                tmpList.IsCustomizable = True
                            End If
                        Case "4"
                            tmpList = loadListInspectionsCtrl()
                        Case "5", "9"
                            tmpList = loadListJobsCtrl()
                        Case "A"
                            tmpList = loadListPumpsCtrl()
                            If rsDetails("FLU006") = "2" Then
                                tmpList.IsCustomizable = True
                            End If
                        Case "B"
                            tmpList = loadListTicketsCtrl()
                        Case Else
                            tmpList = loadListCtrl()
                    End Select
                    tmpList.Id = id.ToString
                    tmpTitle = rsDetails("FLD_OM").ToString
                    ' A custom query in FLU003 gets the organisation Id for {0}, while {1} to {3}
                    ' are written back as themselves so those placeholders survive this Format.
                    ' Example: 'WHERE Admin = {0} AND Y = {1}' with organisation 42 becomes 'WHERE
                    ' Admin = 42 AND Y = {1}'.
                    If Not IsDBNull(rsDetails("FLU003")) Then
                        strSQL = String.Format(rsDetails("FLU003"), SAMConfig.CurrentOrganisation.Id, "{1}", "{2}", "{3}")
                    Else
                        ' Without a custom query, the rows of table FLU002 whose Admin is in
                        ' LISTADMINFILTER are selected; the default filter is the organisation Id
                        ' in parentheses. The rows are ordered by FLU005 when it is set, and the
                        ' handler then drops the Admin column before binding.
                        If Not IsDBNull(rsDetails("FLU005")) Then
                            strSQL = String.Format("SELECT * FROM {0} WHERE Admin in {1} ORDER BY {2}", rsDetails("FLU002"), GetAdminInfo("LISTADMINFILTER", String.Format("({0})", SAMConfig.CurrentOrganisation.Id), False), rsDetails("FLU005"))
                        Else
                            strSQL = String.Format("SELECT * FROM {0} WHERE Admin in {1}", rsDetails("FLU002"), GetAdminInfo("LISTADMINFILTER", String.Format("({0})", SAMConfig.CurrentOrganisation.Id), False))
                        End If
                        AddHandler tmpList.BeforeBoundData, AddressOf listView_BeforeBoundData
                    End If
                    tmpList.LoadList(strSQL, "")

                    tmpList.ShowOutPut()
                End If

            ElseIf id = -1 Then
                ' Id -1 is the entry that createListsTree adds under the Inspecties header; that
                ' view is started directly, with no TBU015 row.
                tmpTitle = "Inspectie analyse"
                tmpList = loadListBrlDetailsCtrl()
                CType(tmpList, ListBRLDetailsCtrl).Start()
            End If

            If Not tmpList Is Nothing Then
                windowContainer.AddWindow("L" & id.ToString, tmpTitle, tmpList)
                windowContainer.ShowWindow("L" & id.ToString)
            End If
        Else
            windowContainer.ShowWindow("L" & id.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Removes the Admin column that the generated SELECT * queries carry for filtering, so it is
    ''' not shown in the list.
    ''' </summary>
    Private Sub listView_BeforeBoundData(ByRef dt As DataTable)
        dt.Columns.Remove("Admin")
    End Sub

    ''' <summary>
    ''' Leaves of object trees carry the object KEYID in their Tag; header, building and street
    ''' nodes have none and are ignored.
    ''' </summary>
    Private Sub UltraTree_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim tmpTree As Infragistics.Win.UltraWinTree.UltraTree
        Dim tmpNode As Infragistics.Win.UltraWinTree.UltraTreeNode

        tmpTree = CType(sender, Infragistics.Win.UltraWinTree.UltraTree)
        tmpNode = tmpTree.GetNodeFromPoint(e.X, e.Y)

        If Not tmpNode Is Nothing Then
            If Not tmpNode.Tag Is Nothing Then
                OpenObject(tmpNode.Tag)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Offline leaves carry their inspection XmlElement in Tag, and that element is passed to
    ''' OpenOfflineInspection.
    ''' </summary>
    Private Sub UltraTree_OfflineMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim tmpTree As Infragistics.Win.UltraWinTree.UltraTree
        Dim tmpNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim xmlNode As XmlElement

        tmpTree = CType(sender, Infragistics.Win.UltraWinTree.UltraTree)
        tmpNode = tmpTree.GetNodeFromPoint(e.X, e.Y)

        If Not tmpNode Is Nothing Then
            If Not tmpNode.Tag Is Nothing Then
                xmlNode = CType(tmpNode.Tag, XmlElement)
                OpenOfflineInspection(xmlNode)
                tmpNode.Tag = xmlNode
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty key makes OpenObject open a window for a new object.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        OpenObject("")
    End Sub

    ''' <summary>
    ''' Searches active objects with the OBJECTSEARCHFILTER template, which by default matches
    ''' FLD_ID, FLD_OM and FLU001 with LIKE. One hit opens the object; several open a map list or a
    ''' search list depending on openListView; none shows a message. Returns True only when the
    ''' query ran and found at least one object, and the key handlers use that value as e.Handled.
    ''' </summary>
    Private Function searchObject(ByVal search As String, Optional ByVal openListView As Boolean = False) As Boolean
        Dim hasError As Boolean
        Dim rsRecords As DataTable
        Dim strFilter As String
        Dim msg As String
        Dim objects As ArrayList

        rsRecords = Nothing
        ' Single quotes are doubled before the text goes into the template, so it's becomes it''s
        ' inside LIKE '%...%'. The result is wrapped in parentheses so its ORs stay separate from
        ' the AND added below.
        strFilter = "(" & String.Format(GetAdminInfo("OBJECTSEARCHFILTER", "TAB033.FLD_ID LIKE '%{0}%' OR TAB033.FLD_OM LIKE '%{0}%' OR TAB033.FLU001 LIKE '%{0}%'", False), search.Replace("'", "''")) & ")"
        LoadObjectFilter(strFilter)

        If SW.GetDataDB(rsRecords, String.Format("SELECT TAB033.KEYID FROM TAB033 WHERE TAB033.FLU060 = '1' AND {0}", strFilter), "TAB033", msg) Then
            hasError = True
            If rsRecords.Rows.Count = 1 Then
                OpenObject(rsRecords.Rows(0)("KEYID"))
            ElseIf rsRecords.Rows.Count > 1 Then
                If openListView Then
                    objects = New ArrayList
                    For Each dr As DataRow In rsRecords.Rows
                        objects.Add(dr("KEYID"))
                    Next
                    openListViewMap(objects)
                Else
                    openSearchListObjects(strFilter, search)
                End If
            Else
                MsgBox("Geen voorziening gevonden.")
                hasError = False
            End If
        Else
            MsgBox("Fout bij zoeken naar voorziening." & vbCrLf & "Error: " & msg)
        End If


        searchObject = hasError
    End Function

    ''' <summary>
    ''' Clicking the editor button searches for the current text unless the value is DBNull or
    ''' Nothing.
    ''' </summary>
    Private Sub txtSearch_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtSearch.EditorButtonClick
        If Not IsDBNull(txtSearch.Value) And txtSearch.Value IsNot Nothing Then
            searchObject(txtSearch.Value.ToString)
        End If
    End Sub

    Private Sub txtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
        ' Only Enter (code 13) starts a search, and the key is marked handled when searchObject
        ' found something.
        If e.KeyChar.GetAscII = 13 Then
            If Not IsDBNull(txtSearch.Value) And txtSearch.Value IsNot Nothing Then
                e.Handled = searchObject(txtSearch.Value.ToString)
            End If
        End If
    End Sub

    Private Sub uploadDocuments_ErrorDuringUploading(ByVal [error] As String, ByVal document As String) Handles uploadDocuments.ErrorDuringUploading
        MsgBox(String.Format("De volgende fout is opgetreden tijdens het uploaden ({1}): {0}", [error], document))
    End Sub

    ''' <summary>
    ''' Both this handler and the next size the navigator to the panel's client area minus the
    ''' logo's height; a 600-pixel-high area with a 90-pixel logo leaves 510 pixels.
    ''' </summary>
    Private Sub UltraPictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbLogo.Click
        NavigatorBar.Width = UltraPanel1.ClientArea.Width
        NavigatorBar.Height = UltraPanel1.ClientArea.Height - pbLogo.Height
    End Sub

    Private Sub UltraPanel1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraPanel1.ClientSizeChanged
        NavigatorBar.Width = UltraPanel1.ClientArea.Width
        NavigatorBar.Height = UltraPanel1.ClientArea.Height - pbLogo.Height
    End Sub

    Private Sub btnObjectsOnMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObjectsOnMap.Click
        OpenMap(False)
    End Sub

    ''' <summary>
    ''' Search windows use ids that start with S- (openListViewMap, openSearchListObjects); this
    ''' passes that prefix to CloseWindows.
    ''' </summary>
    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseSearchWindows.Click
        windowContainer.CloseWindows("S-")
    End Sub


    ''' <summary>
    ''' Opens the offline inspection form as a separate modeless window, outside the window
    ''' container.
    ''' </summary>
    Private Sub btnOfflineData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOfflineData.Click
        Dim tmpForm As OfflineInspectionsForm
        tmpForm = New OfflineInspectionsForm
        tmpForm.Show()

    End Sub
    ''' <summary>
    ''' Writes the offline inspections back to the database; the button is shown at load only when
    ''' the registry reports HasOfflineData 2.
    ''' </summary>
    Private Sub btnSaveOfflineData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveOfflineData.Click
        InspectionModel.SaveOfflineInspectionsToDB()
    End Sub
    ''' <summary>
    ''' Hides the Station and Inspection ribbon tabs, then shows and selects ribbonKey, stores owner
    ''' in its Tag and calls owner.refreshRibbon late-bound. Any failure, such as an unknown key or
    ''' a Nothing owner, is swallowed; with a Nothing owner the tab has already been shown with an
    ''' empty Tag.
    ''' </summary>
    Public Sub SetRibbonVisible(ByVal ribbonKey As String, Optional ByRef owner As Object = Nothing)
        UltraToolbarsManager1.Ribbon.Tabs("Station").Visible = False
        UltraToolbarsManager1.Ribbon.Tabs("Inspection").Visible = False
        Try
            With UltraToolbarsManager1.Ribbon.Tabs(ribbonKey)
                .Visible = True
                UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs(ribbonKey)
                .Tag = owner
                owner.refreshRibbon(UltraToolbarsManager1.Ribbon.Tabs(ribbonKey))
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every tool click is first forwarded to the owner stored in the selected ribbon tab's Tag
    ''' (see SetRibbonVisible), which must expose a ToolClick method. StationsSearchButton then
    ''' searches with the text of the StationsSearch text box. Other tools are read as map buttons:
    ''' their Tag is used as the FLD006 value whose active objects are shown on the map.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim rsRecords As DataTable = Nothing
        Dim searchKey As String
        Dim objectKeys As New ArrayList
        Dim strSQL As String
        Dim strFilter As String

        If Not UltraToolbarsManager1.Ribbon.SelectedTab.Tag Is Nothing Then
            UltraToolbarsManager1.Ribbon.SelectedTab.Tag.ToolClick(e.Tool)
        End If

        Select Case e.Tool.Key
            Case "StationsSearchButton"
                searchObject(CType(UltraToolbarsManager1.Tools(UltraToolbarsManager1.Tools.IndexOf("StationsSearch")), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text, True)
            Case Else
                searchKey = e.Tool.Tag
                strFilter = "TAB033.FLU060 = '1'"
                LoadObjectFilter(strFilter)
                strSQL = "SELECT KEYID FROM TAB033 WHERE {1} AND FLD006 = {0}"
                strSQL = String.Format(strSQL, searchKey, strFilter)
                If SW.GetDataDB(rsRecords, strSQL, "TAB033") Then
                    For Each dr As DataRow In rsRecords.Rows
                        objectKeys.Add(dr("KEYID"))
                    Next
                    OpenMap(objectKeys)
                End If
        End Select
    End Sub

    Private Sub UltraDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dbtnShowOnMap.Click
        OpenMap(False)
    End Sub
    ''' <summary>
    ''' Only ObjectForm windows take part in the close check, and e.Cancel is handed to their
    ''' BeforeClosing.
    ''' </summary>
    Private Sub windowContainer_BeforeWindowClose(ByVal sender As Object, ByVal e As WindowContainerCtrl.BeforeWindowCloseEventArgs) Handles windowContainer.BeforeWindowClose
        Dim frm As ObjectForm
        If TypeOf e.window Is ObjectForm Then
            frm = CType(e.window, ObjectForm)
            frm.BeforeClosing(e.Cancel)
        End If
    End Sub

    ''' <summary>
    ''' These action buttons open their forms modelessly as separate windows, not inside
    ''' windowContainer.
    ''' </summary>
    Private Sub btnCloseInspections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseInspections.Click
        Dim tmpForm As CloseInspectionsForm
        tmpForm = New CloseInspectionsForm
        tmpForm.Show()
    End Sub

    Private Sub btnGenerateInspections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateInspections.Click
        Dim tmpForm As GenerateInspectionForm
        tmpForm = New GenerateInspectionForm
        tmpForm.Show()
    End Sub

    Private Sub btnGenerateJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateJobs.Click
        Dim tmpForm As GenerateJobForm
        tmpForm = New GenerateJobForm
        tmpForm.Show()
    End Sub

    Private Sub btnBatchJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBatchJobs.Click
        Dim tmpForm As BatchJobForm
        tmpForm = New BatchJobForm
        tmpForm.Show()
    End Sub


    Private Sub btnConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfiguration.Click
        OpenConfig(0)
    End Sub

    ''' <summary>
    ''' Restarts the application only after a Yes answer.
    ''' </summary>
    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        If MsgBox("GaldeRia SAM herstarten?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Application.Restart()
        End If
    End Sub

    Private Sub btnUploadDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUploadDocument.Click
        UploadMainDocument()
    End Sub

    Private Sub btnConnectionSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectionSettings.Click
        OpenConnectionForm()
    End Sub

    ''' <summary>
    ''' Selection and deselection are passed on to ObjectForm windows only; other window types get
    ''' no notification.
    ''' </summary>
    Private Sub windowContainer_WindowSelected(ByVal sender As Object, ByVal e As WindowContainerCtrl.WindowSelectedEventArgs) Handles windowContainer.WindowSelected
        If TypeOf e.window Is ObjectForm Then
            CType(e.window, ObjectForm).AfterSelected()
        End If
    End Sub

    ''' <summary>
    ''' Enter in a ribbon text-box tool runs a search that shows multiple hits in the map list; the
    ''' tool is cast to TextBoxTool to read its text.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolKeyPress(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolKeyPressEventArgs) Handles UltraToolbarsManager1.ToolKeyPress
        If e.KeyChar.GetAscII = 13 Then
            If Not IsDBNull(CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text) Then
                e.Handled = searchObject(CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text, True)
            End If
        End If

    End Sub
    Private Sub windowContainer_WindowDeSelected(ByVal sender As Object, ByVal e As WindowContainerCtrl.WindowDeSelectedEventArgs) Handles windowContainer.WindowDeSelected
        If TypeOf e.window Is ObjectForm Then
            CType(e.window, ObjectForm).AfterDeSelected()
        End If
    End Sub
    ''' <summary>
    ''' The configuration buttons map to the fixed configIds 1 to 6, and each opens its own CONFIG
    ''' window; btnConfiguration uses 0.
    ''' </summary>
    Private Sub btnConfigGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigGeneral.Click
        OpenConfig(1)
    End Sub

    Private Sub UltraButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigPassport.Click
        OpenConfig(2)
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigInspections.Click
        OpenConfig(3)
    End Sub

    Private Sub UltraButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigTickets.Click
        OpenConfig(4)
    End Sub

    Private Sub UltraButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigJobs.Click
        OpenConfig(5)
    End Sub

    Private Sub UltraButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigOHP.Click
        OpenConfig(6)
    End Sub

    Private Sub btnGeneralDocuments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneralDocuments.Click
        OpenDocuments()
    End Sub

    ''' <summary>
    ''' A second button that opens the connection form, the same as btnConnectionSettings.
    ''' </summary>
    Private Sub UltraButton1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click
        OpenConnectionForm()
    End Sub

End Class
