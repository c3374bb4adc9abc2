' Holds the object-details control's handlers for adding components, switching between the map and
' Street View, and deleting the object, plus small tag classes. The tag classes are stored in
' controls' Tag properties so that shared handlers can tell which component, object detail, value
' or explorer-bar group a control belongs to. Adding a component saves a TAB034 record for this
' object's _key and then refills the owning group. Deleting sets a field on the TAB033 record and
' closes the window. The Street View image and browser links all take a compass heading from the
' selected tab key and write gpsx/gpsy with a dot decimal separator.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library


Imports Infragistics.Win.UltraWinExplorerBar
Imports Galderia.SAM.Win.Library
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports GMap.NET

Partial Public Class ObjectDetailsCivielCtrl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handlers of this delegate receive the key of whatever changed, as a string.
    ''' </summary>
    Public Delegate Sub DataChangedEventHandler(key As String)

    ''' <summary>
    ''' Set as a button's Tag so that btnAddComponent_Click knows which component id to add and
    ''' which group to save under and refresh. That handler reads Group, so only the two-argument
    ''' constructor suits it.
    ''' </summary>
    Private Class AddComponentTag
        Public ComponentId As Integer
        Public Group As UltraExplorerBarGroup

        Public Sub New(ComponentId As Integer)
            Me.ComponentId = ComponentId

        End Sub

        Public Sub New(ComponentId As Integer, Group As UltraExplorerBarGroup)
            Me.ComponentId = ComponentId
            Me.Group = Group
        End Sub

    End Class

    ''' <summary>
    ''' Tag for removal that identifies an object detail and, through the second constructor, the
    ''' group that shows it.
    ''' </summary>
    Private Class DeleteComponentTag
        Public ObjectDetailId As Integer
        Public Group As UltraExplorerBarGroup

        Public Sub New(objectDetailId As Integer)
            Me.ObjectDetailId = objectDetailId

        End Sub

        Public Sub New(objectDetailId As Integer, Group As UltraExplorerBarGroup)
            Me.ObjectDetailId = objectDetailId
            Me.Group = Group
        End Sub

    End Class


    ''' <summary>
    ''' Flags shared by the editor tags below. Both start False, and ReadOnly is set only by the
    ''' constructors that take IsReadOnly.
    ''' </summary>
    Private Class BaseEditorTag
        Public IsChanged As Boolean
        Public [ReadOnly] As Boolean
    End Class

    Private Class ConditionEditorTag
        Inherits BaseEditorTag
        Public Id As Integer

        Public Sub New(Id As Integer)
            Me.Id = Id

        End Sub
    End Class
    ''' <summary>
    ''' One constructor covers an existing value, given by its value id. The other two cover a value
    ''' given by object detail and value type, optionally with an editor type. Fields that a
    ''' constructor does not set stay 0 or Nothing.
    ''' </summary>
    Private Class ComponentValueBaseEditorTag
        Inherits BaseEditorTag

        Public Filter As String
        Public ObjectDetailId As Integer
        Public ValueTypeId As Integer
        Public ObjectDetailValueId As Integer
        Public EditorType As Integer
        Public Sub New(ObjectDetailValueId As Integer)
            Me.ObjectDetailValueId = ObjectDetailValueId
        End Sub
        Public Sub New(ObjectDetailId As Integer, ValueTypeId As Integer)
            Me.ObjectDetailId = ObjectDetailId
            Me.ValueTypeId = ValueTypeId
        End Sub
        Public Sub New(ObjectDetailId As Integer, ValueTypeId As Integer, editorType As Integer)
            Me.ObjectDetailId = ObjectDetailId
            Me.ValueTypeId = ValueTypeId
            Me.EditorType = editorType
        End Sub
    End Class

    ''' <summary>
    ''' Ties a title editor to a TAB034 record id and keeps the label object it was given. The
    ''' shorter constructor leaves ReadOnly False.
    ''' </summary>
    Private Class ComponentTitleFieldTag
        Inherits BaseEditorTag
        Public TAB034Id As Integer
        Public TitleLabel As Object
        Public Sub New(Id As Integer, ByRef TitleLabel As Object, IsReadOnly As Boolean)
            TAB034Id = Id
            Me.TitleLabel = TitleLabel
            Me.ReadOnly = IsReadOnly
        End Sub
        Public Sub New(Id As Integer, ByRef TitleLabel As Object)
            TAB034Id = Id
            Me.TitleLabel = TitleLabel
        End Sub
    End Class

    ''' <summary>
    ''' Records which OHPField of which OHPId an editor shows. The two-argument form leaves ReadOnly
    ''' False.
    ''' </summary>
    Private Class OHPEditorTag
        Inherits BaseEditorTag
        Public OHPId As Integer
        Public OHPField As String
        Public Sub New(OHPId As Integer, OHPField As String, IsReadOnly As Boolean)
            Me.OHPId = OHPId
            Me.OHPField = OHPField
            Me.ReadOnly = IsReadOnly
        End Sub
        Public Sub New(OhpID As Integer, OHPField As String)
            Me.OHPId = OhpID
            Me.OHPField = OHPField
        End Sub
    End Class

    Private Class groupTag
        Public Soort As String
        Public Filled As Boolean

        Public Sub New(Soort As String)
            Me.Soort = Soort

        End Sub
    End Class

    ''' <summary>
    ''' Adds a TAB034 row that links this object (_key) to the tag's component id and group caption,
    ''' then refills that group so the new row appears. If rec.Add returns False, nothing happens
    ''' and no message is shown.
    ''' </summary>
    Private Sub btnAddComponent_Click(sender As Object, e As EventArgs)
        Dim rec As SWRecord
        Dim msg As String = ""
        rec = Main.SW.GetRecord("TAB034", "")
        If rec.Add Then
            rec.PutField("FLD001", _key)
            rec.PutField("FLU004", DirectCast(sender.tag, AddComponentTag).ComponentId)
            rec.PutField("FLU001", DirectCast(sender.tag, AddComponentTag).Group.Text)
            ' When Save fails, msg holds its reason and the group is not refreshed.
            If rec.Save(msg) Then
                FillGroup(DirectCast(sender.tag, AddComponentTag).Group)
            Else
                MsgBox(msg, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If
    End Sub



    ''' <summary>
    ''' Replaces the map with the Street View tabs, loads the image for the current tab, and leaves
    ''' visible only the button that switches back.
    ''' </summary>
    Private Sub btnShowStreetView_Click(sender As Object, e As EventArgs) Handles btnShowStreetView.Click
        Me.utscStreetview.Visible = True
        Me.MapControl1.Visible = False
        Me.utscStreetview.BringToFront()


        FillStreetView()
        Me.btnShowMap.Visible = True
        Me.btnShowStreetView.Visible = False

        Me.MapControl1.Visible = False
        Me.utscStreetview.BringToFront()
    End Sub

    ''' <summary>
    ''' Reverses btnShowStreetView_Click, leaving the Street View image as it was.
    ''' </summary>
    Private Sub btnShowMap_Click(sender As Object, e As EventArgs) Handles btnShowMap.Click
        Me.utscStreetview.Visible = False
        Me.MapControl1.Visible = True
        Me.MapControl1.BringToFront()

        Me.btnShowMap.Visible = False
        Me.btnShowStreetView.Visible = True
    End Sub

    ''' <summary>
    ''' Builds a static Street View image request sized to UltraPictureBox2's client area. For
    ''' example, a 400 by 300 area with gpsx 52,1 gives size=400x300&amp;location=52.1,... in the
    ''' URL. Tab keys N, O, Z and W map to headings 0, 90, 180 and 270.
    ''' </summary>
    Private Sub FillStreetView()

        Dim url As String = "http://maps.googleapis.com/maps/api/streetview?size={0}&location={1},{2}&sensor=false&heading={3}"
        Dim heading As String
        Dim size As String = String.Format("{0}x{1}", Me.UltraPictureBox2.ClientSize.Width.ToString, Me.UltraPictureBox2.ClientSize.Height.ToString)
        Select Case Me.utscStreetview.SelectedTab.Key
            Case "N"
                heading = "0"
            Case "W"
                heading = "270"
            Case "Z"
                heading = "180"
            Case "O"
                heading = "90"
        End Select
        ' Replace turns a comma decimal separator from the current culture into the dot that the
        ' URL requires.
        url = String.Format(url, size, Me.gpsx.ToString.Replace(",", "."), Me.gpsy.ToString.Replace(",", "."), heading)
        ' Any download or decode error is swallowed, so the image from before stays in place.
        Try
            UltraPictureBox2.Image = Main.GetImageFromUrl(url)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each tab switch fetches the image again for the new heading.
    ''' </summary>
    Private Sub utscStreetview_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles utscStreetview.SelectedTabChanged
        FillStreetView()

    End Sub


    ''' <summary>
    ''' Opens a fixed 640x640 image in a browser page whose title holds the key and the tab text.
    ''' Holding Control, and no other modifier, makes the last argument False.
    ''' </summary>
    Private Sub UltraPictureBox2_DoubleClick(sender As Object, e As EventArgs) Handles UltraPictureBox2.DoubleClick
        Dim url As String = "http://maps.googleapis.com/maps/api/streetview?size=640x640&location={0},{1}&sensor=false&heading={2}"
        Dim heading As String
        Select Case Me.utscStreetview.SelectedTab.Key
            Case "N"
                heading = "0"
            Case "W"
                heading = "270"
            Case "Z"
                heading = "180"
            Case "O"
                heading = "90"
        End Select
        url = String.Format(url, Me.gpsx.ToString.Replace(",", "."), Me.gpsy.ToString.Replace(",", "."), heading)
        Main.OpenBrowserPage(url, String.Format("Streetview {0} ({1})", Me.txtKey.Text, Me.utscStreetview.SelectedTab.Text), url, Not (ModifierKeys = Keys.Control))
    End Sub

    ''' <summary>
    ''' The SV tab works as a link rather than a page: choosing it opens interactive Street View in
    ''' a browser and cancels the tab change.
    ''' </summary>
    Private Sub utscStreetview_SelectedTabChanging(sender As Object, e As SelectedTabChangingEventArgs) Handles utscStreetview.SelectedTabChanging
        If e.Tab.Key = "SV" Then
            Dim url As String = "http://maps.google.com/maps?q=&layer=c&cbll={0},{1}&cbp=1,{2},0,0,0"
            Dim heading As String = "0"

            Try
                ' During SelectedTabChanging, SelectedTab is still the tab being left, so its
                ' heading is the one used. If no tab is selected, the exception is caught and
                ' heading stays 0.
                Select Case Me.utscStreetview.SelectedTab.Key
                    Case "N"
                        heading = "0"
                    Case "W"
                        heading = "270"
                    Case "Z"
                        heading = "180"
                    Case "O"
                        heading = "90"
                End Select


            Catch ex As Exception

            End Try
            url = String.Format(url, Me.gpsx.ToString.Replace(",", "."), Me.gpsy.ToString.Replace(",", "."), heading)
            Main.OpenBrowserPage(url, String.Format("Streetview {0}", Me.txtKey.Text), url, Not (ModifierKeys = Keys.Control))
            ' Cancelling keeps the previous tab and its image on screen.
            e.Cancel = True
            Return
        End If


    End Sub

    ''' <summary>
    ''' After the user confirms, sets FLU060 to 2 on the TAB033 record for _key instead of removing
    ''' the record. It then rebuilds the navigation tree from FLD006 and closes this object's
    ''' window.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim rec As SWRecord
        Dim msg As String = ""
        If MsgBox(String.Format("Weet u zeker dat u deze voorziening wilt verwijderen?", ""), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim waitCursor As WaitCursor = New WaitCursor(Me)
            rec = Main.SW.GetRecord("TAB033", "")
            ' If the record cannot be loaded, nothing more happens and the window stays open.
            If rec.Load(_key) Then
                rec.PutField("FLU060", "2")
                ' A failed save shows its message and returns before the tree rebuild and the
                ' window close.
                If rec.Save(msg) = False Then
                    MsgBox(msg, MsgBoxStyle.Critical, "Fout bij opslaan")
                    Return
                End If
                Main.MainForm.RebuildNavigationTree(rec.GetField("FLD006"), "")
                Main.MainForm.CloseObjectWindow(_key)

            End If
        End If
    End Sub
End Class
