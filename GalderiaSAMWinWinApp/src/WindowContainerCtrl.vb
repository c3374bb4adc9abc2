''' <summary>
''' Hosts user controls as keyed tabs in an Infragistics tab control, keeping each hosted control
''' both on its tab page and in the tab's Tag so callers can find it by Id. Callers add, show,
''' retitle and close windows by Id. Closing goes through closeTab or the tab's own close button,
''' and both raise the cancellable BeforeWindowClose event first. Selection changes are reported as
''' WindowSelected and WindowDeSelected, which carry the Tag object rather than the tab. A
''' right-click on a tab selects it and opens the CloseTabs popup, whose tool keys map onto the bulk
''' CloseWindows overloads.
''' </summary>
Public Class WindowContainerCtrl

    ''' <summary>
    ''' Carries the hosted control, taken from the tab's Tag, of the tab that became selected.
    ''' </summary>
    Public Class WindowSelectedEventArgs
        Inherits EventArgs

        Private _windowObject As Object

        Public ReadOnly Property window() As Object
            Get

                Return _windowObject
            End Get
        End Property

        Public Sub New(ByVal window As Object)
            _windowObject = window

        End Sub

    End Class
    Public Class WindowDeSelectedEventArgs
        Inherits EventArgs

        Private _windowObject As Object

        Public ReadOnly Property window() As Object
            Get

                Return _windowObject
            End Get
        End Property

        Public Sub New(ByVal window As Object)
            _windowObject = window

        End Sub

    End Class

    ''' <summary>
    ''' Cancel starts False; a BeforeWindowClose handler sets it True to keep the window open, and
    ''' the raiser reads it back after RaiseEvent returns.
    ''' </summary>
    Public Class BeforeWindowCloseEventArgs
        Inherits EventArgs

        Private _windowObject As Object
        Private _Cancel As Boolean
        Public Property Cancel() As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property
        Public ReadOnly Property window() As Object
            Get

                Return _windowObject
            End Get
        End Property

        Public Sub New(ByVal window As Object)
            _windowObject = window

        End Sub

    End Class
    Public Event BeforeWindowClose(sender As Object, e As BeforeWindowCloseEventArgs)
    Public Event WindowSelected(sender As Object, e As WindowSelectedEventArgs)
    Public Event WindowDeSelected(sender As Object, e As WindowDeSelectedEventArgs)

    ''' <summary>
    ''' Clicking reraises the current selection even when it did not change, so listeners can be
    ''' told about the same window again.
    ''' </summary>
    Private Sub UltraTabControl1_Click(sender As Object, e As EventArgs) Handles UltraTabControl1.Click
        If Not UltraTabControl1.SelectedTab Is Nothing Then
            RaiseEvent WindowSelected(Me, New WindowSelectedEventArgs(CType(UltraTabControl1.SelectedTab, Infragistics.Win.UltraWinTabControl.UltraTab).Tag))
        End If
    End Sub

    Private Sub UltraTabControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles UltraTabControl1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim tabItemUIElement As Infragistics.Win.UltraWinTabs.TabItemUIElement
            ' Hit-tests the click point and walks up the UI element tree, so a right-click on a
            ' tab's text or image still resolves to its tab item; a click away from any tab yields
            ' Nothing and nothing happens.
            tabItemUIElement = CType(Me.UltraTabControl1.UIElement.ElementFromPoint(e.Location).GetAncestor(GetType(Infragistics.Win.UltraWinTabs.TabItemUIElement)), Infragistics.Win.UltraWinTabs.TabItemUIElement)
            If tabItemUIElement IsNot Nothing Then
                Dim tabUnderCursor As Infragistics.Win.UltraWinTabControl.UltraTab
                tabUnderCursor = CType(tabItemUIElement.TabItem, Infragistics.Win.UltraWinTabControl.UltraTab)
                ' Selecting the tab first makes SelectedTab the right-clicked one, which the
                ' CloseAllButThis and CloseTab tools rely on.
                ShowWindow(tabUnderCursor.Key)
                UltraToolbarsManager1.ShowPopup("CloseTabs")

            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs when the user closes a tab with its own button and TabClosing was not cancelled; it
    ''' detaches the hosted control and drops the Tag before removing the tab.
    ''' </summary>
    Private Sub UltraTabControl1_TabClosed(sender As Object, e As Infragistics.Win.UltraWinTabControl.TabClosedEventArgs) Handles UltraTabControl1.TabClosed
        e.Tab.TabPage.Controls.Clear()
        e.Tab.Tag = Nothing
        UltraTabControl1.Tabs.Remove(e.Tab)
    End Sub
    Public Function WindowExists(ByVal Id As String) As Boolean
        Return UltraTabControl1.Tabs.Exists(Id)
    End Function
    Public Sub CloseWindows()
        CloseWindows(False)
    End Sub

    ''' <summary>
    ''' Despite the parameter name, this closes the given tab itself, and only when its close button
    ''' is not set to Never; the result of a cancelled close is ignored.
    ''' </summary>
    Public Sub CloseWindow(ByRef ExceptTab As Infragistics.Win.UltraWinTabControl.UltraTab)
        If ExceptTab.CloseButtonVisibility <> Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.Never Then
            closeTab(ExceptTab)
        End If
    End Sub

    ''' <summary>
    ''' Each pass walks the tabs and closes every closable one except ExceptTab, and any successful
    ''' close starts another pass. Passes stop once one closes nothing, and a cancelled close ends
    ''' the whole operation, leaving later tabs open. Example: with tabs A, B (Never) and C, and
    ''' ExceptTab C, the first pass closes A and the second finds nothing to close.
    ''' </summary>
    Public Sub CloseWindows(ByRef ExceptTab As Infragistics.Win.UltraWinTabControl.UltraTab)

        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim looping As Boolean = True
        While looping
            looping = False
            With UltraTabControl1
                For Each tab In .Tabs
                    If tab IsNot ExceptTab Then

                        If tab.CloseButtonVisibility <> Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.Never Then
                            If Not closeTab(tab) Then
                                looping = False
                                Exit For
                            Else
                                looping = True
                            End If
                        End If

                    End If
                Next

            End With
        End While
    End Sub

    ''' <summary>
    ''' The condition is "closable OR NOT OnlyClosable", so False (used by the parameterless
    ''' overload) closes every tab, including those with a hidden close button, while True skips
    ''' them.
    ''' </summary>
    Public Sub CloseWindows(ByVal OnlyClosable As Boolean)
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim looping As Boolean = True
        While looping
            looping = False
            With UltraTabControl1
                For Each tab In .Tabs
                    If tab.CloseButtonVisibility <> Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.Never Or OnlyClosable = False Then
                        If Not closeTab(tab) Then
                            looping = False
                            Exit For
                        Else
                            looping = True
                        End If
                    End If

                Next

            End With
        End While
    End Sub

    ''' <summary>
    ''' Closes tabs whose Key begins with the prefix, ignoring close button visibility, and uses the
    ''' same repeat-until-nothing-closes and stop-on-cancel passes as the other overloads.
    ''' </summary>
    Public Sub CloseWindows(ByVal IdStartsWith As String)
        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim looping As Boolean = True
        While looping
            looping = False
            With UltraTabControl1
                For Each tab In .Tabs
                    If tab.Key.StartsWith(IdStartsWith) Then
                        If Not closeTab(tab) Then
                            looping = False
                            Exit For
                        Else
                            looping = True
                        End If
                    End If


                Next

            End With
        End While
    End Sub
    ''' <summary>
    ''' Shared close path for the programmatic overloads; it returns False when a BeforeWindowClose
    ''' handler cancelled, and True after the tab is removed.
    ''' </summary>
    Private Function closeTab(ByRef tab As Infragistics.Win.UltraWinTabControl.UltraTab) As Boolean

        Dim e As New BeforeWindowCloseEventArgs(tab.Tag)

        'select tab, because user controls will do things on activate
        tab.Selected = True
        ' Selecting first can fire ActiveTabChanged, so listeners may see WindowDeSelected and
        ' WindowSelected before BeforeWindowClose.
        RaiseEvent BeforeWindowClose(Me, e)

        If e.Cancel = False Then
            ' Unlike TabClosed, this path leaves Tag set; once the tab is removed, GetWindowObject
            ' and WindowExists no longer find it.
            tab.TabPage.Controls.Clear()

            UltraTabControl1.Tabs.Remove(tab)
            Return True
        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Closes by key without checking the close button, so even a tab added with HideCloseButton
    ''' can be closed this way; an unknown Id does nothing.
    ''' </summary>
    Public Sub CloseWindow(ByVal Id As String)
        If UltraTabControl1.Tabs.Exists(Id) Then
            closeTab(UltraTabControl1.Tabs(Id))

        End If
    End Sub

    ''' <summary>
    ''' Returns the hosted control stored in Tag, or Nothing when no tab has that Id.
    ''' </summary>
    Public Function GetWindowObject(ByVal Id As String) As Object
        Dim ctrl As Object
        ctrl = Nothing
        If WindowExists(Id) Then
            ctrl = UltraTabControl1.Tabs(Id).Tag
        End If

        Return ctrl
    End Function

    Public Sub AddWindow(ByVal Id As String, ByVal Title As String, ByRef ctrl As Object)
        AddWindow(Id, Title, ctrl, False)
    End Sub
    ''' <summary>
    ''' Reusing an existing Id swaps the hosted control in place instead of adding a second tab, and
    ''' Title is then not applied. HideCloseButton only ever sets Never, so passing False does not
    ''' restore a button hidden earlier.
    ''' </summary>
    Public Sub AddWindow(ByVal Id As String, ByVal Title As String, ByRef ctrl As Object, ByVal HideCloseButton As Boolean)
        Dim tab1 As Infragistics.Win.UltraWinTabControl.UltraTab
        If Not UltraTabControl1.Tabs.Exists(Id) Then
            tab1 = UltraTabControl1.Tabs.Add(Id, Title)
        Else
            tab1 = UltraTabControl1.Tabs(Id)
            tab1.TabPage.Controls.Clear()
        End If

        'hide close button for search windows or others
        If HideCloseButton Then
            tab1.CloseButtonVisibility = Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.Never
        End If

        ' The control is both placed on the page and kept in Tag; the Tag is what the events and
        ' GetWindowObject hand out.
        tab1.TabPage.Controls.Add(ctrl)
        tab1.Tag = ctrl

    End Sub

    ''' <summary>
    ''' Makes a hidden tab visible again before selecting it; unknown Ids are ignored.
    ''' </summary>
    Public Sub ShowWindow(ByVal id As String)
        If UltraTabControl1.Tabs.Exists(id) Then
            UltraTabControl1.Tabs(id).Visible = True
            UltraTabControl1.Tabs(id).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike ShowWindow and CloseWindow, this does not check the Id with Exists first.
    ''' </summary>
    Public Sub SetWindowTitle(ByVal Id As String, ByVal Title As String)
        UltraTabControl1.Tabs(Id).Text = Title
    End Sub
    Public Sub SetWindowTooltip(ByVal Id As String, ByVal Tooltip As String)
        UltraTabControl1.Tabs(Id).ToolTipText = Tooltip
    End Sub
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' Each tool key selects a bulk close: the prefix cases close tabs whose keys start with O,
        ' L, F or S-. CloseAll passes True, so tabs with a hidden close button survive. CloseTab
        ' goes through the string overload and closes the selected tab regardless of its close
        ' button.
        Select Case e.Tool.Key
            Case "CloseObjects"
                CloseWindows("O")
            Case "CloseLists"
                CloseWindows("L")
            Case "CloseFiles"
                CloseWindows("F")
            Case "CloseAllButThis"
                CloseWindows(UltraTabControl1.SelectedTab)
            Case "CloseAll"
                CloseWindows(True)
            Case "CloseSearchTabs"
                CloseWindows("S-")
            Case "CloseTab"
                CloseWindow(UltraTabControl1.SelectedTab.Key)

        End Select
    End Sub

    Private Sub WindowContainerCtrl_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Bridges the tab's own close button to BeforeWindowClose; copying Cancel back stops the
    ''' control from closing the tab, and TabClosed then does the cleanup.
    ''' </summary>
    Private Sub UltraTabControl1_TabClosing(sender As Object, e As Infragistics.Win.UltraWinTabControl.TabClosingEventArgs) Handles UltraTabControl1.TabClosing

        Dim args As New BeforeWindowCloseEventArgs(e.Tab.Tag)
        RaiseEvent BeforeWindowClose(Me, args)
        e.Cancel = args.Cancel
    End Sub

    ''' <summary>
    ''' This is one of several handlers that raise WindowSelected, so a listener may receive it more
    ''' than once for the same window.
    ''' </summary>
    Private Sub UltraTabControl1_TabIndexChanged(sender As Object, e As EventArgs) Handles UltraTabControl1.TabIndexChanged
        If Not UltraTabControl1.SelectedTab Is Nothing Then
            RaiseEvent WindowSelected(Me, New WindowSelectedEventArgs(CType(UltraTabControl1.SelectedTab, Infragistics.Win.UltraWinTabControl.UltraTab).Tag))
        End If
    End Sub

    ''' <summary>
    ''' Reports the outgoing window before the incoming one, and skips either side when there is no
    ''' tab; the first activation, for example, has no previous tab.
    ''' </summary>
    Private Sub UltraTabControl1_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles UltraTabControl1.ActiveTabChanged

        If Not e.PreviousActiveTab Is Nothing Then
            RaiseEvent WindowDeSelected(Me, New WindowDeSelectedEventArgs(CType(e.PreviousActiveTab, Infragistics.Win.UltraWinTabControl.UltraTab).Tag))
        End If

        If Not e.Tab Is Nothing Then
            RaiseEvent WindowSelected(Me, New WindowSelectedEventArgs(CType(e.Tab, Infragistics.Win.UltraWinTabControl.UltraTab).Tag))
        End If
    End Sub
End Class
