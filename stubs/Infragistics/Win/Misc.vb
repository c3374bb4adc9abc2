' Stand-in for Infragistics.Win.Misc and Infragistics.Win.FormattedLinkLabel (not available here), built on Windows Forms.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Namespace Infragistics.Win.Misc

    Public Enum SplitButtonDisplayStyle
        [Default] = 0
        DropDownButtonOnly = 1
        DropDownButtonAttached = 2
    End Enum

    Public Enum CollapseUIType
        [Default] = 0
        None = 1
        CollapseButton = 2
    End Enum

    Public Enum GroupBoxBorderStyle
        [Default] = 0
        None = 1
        Rectangular3D = 2
        RectangularInset = 3
        RectangularSolid = 4
        HeaderSolid = 5
    End Enum

    Public Enum TileState
        Normal = 0
        Large = 1
        Minimized = 2
        Maximized = 3
    End Enum

    Public Enum TileOrientation
        [Default] = 0
        Horizontal = 1
        Vertical = 2
    End Enum

    Public Enum LargeTilePosition
        [Default] = 0
        Top = 1
        Left = 2
        Right = 3
        Bottom = 4
    End Enum

    Public Class UltraLabel
        Inherits Label
        Private ReadOnly _appearance As New AppearanceSlot(AddressOf ApplyAppearance)

        Public Property Appearance As Appearance
            Get
                Return _appearance.Value
            End Get
            Set(value As Appearance)
                _appearance.Value = value
            End Set
        End Property

        Public Property StyleSetName As String

        Public Property WrapText As Boolean
            Get
                Return Not AutoEllipsis
            End Get
            Set(value As Boolean)
                AutoEllipsis = Not value
            End Set
        End Property

        Private Sub ApplyAppearance(a As Appearance)
            a.ApplyTo(Me)
            TextAlign = a.GetContentAlignment(ContentAlignment.TopLeft)
            Image = a.ImageValue
        End Sub
    End Class

    Public Class UltraButton
        Inherits Button
        Private ReadOnly _appearance As New AppearanceSlot(AddressOf ApplyAppearance)
        Private _transparent As Color = Color.Empty
        Private _imageSize As Size = Size.Empty

        Public Property Appearance As Appearance
            Get
                Return _appearance.Value
            End Get
            Set(value As Appearance)
                _appearance.Value = value
            End Set
        End Property

        Public Property StyleSetName As String
        Public Property ButtonStyle As UIElementButtonStyle

        Public Property ImageTransparentColor As Color
            Get
                Return _transparent
            End Get
            Set(value As Color)
                _transparent = value
                ApplyAppearance(Appearance)
            End Set
        End Property

        Public Property ImageSize As Size
            Get
                Return _imageSize
            End Get
            Set(value As Size)
                _imageSize = value
                ApplyAppearance(Appearance)
            End Set
        End Property

        Private Sub ApplyAppearance(a As Appearance)
            a.ApplyTo(Me)
            Dim img = ImageTools.WithTransparentColor(a.ImageValue, _transparent)
            If img IsNot Nothing AndAlso Not _imageSize.IsEmpty AndAlso img.Size <> _imageSize Then img = New Bitmap(img, _imageSize)
            Image = img
            If img IsNot Nothing Then
                TextImageRelation = If(String.IsNullOrEmpty(Text), TextImageRelation.Overlay, TextImageRelation.ImageBeforeText)
            End If
            TextAlign = a.GetContentAlignment(ContentAlignment.MiddleCenter)
        End Sub
    End Class

    ' The inner area of an UltraPanel, which holds the panel's controls.
    Public Class UltraPanelClientArea
        Inherits Panel
    End Class

    Public Class UltraPanel
        Inherits Panel
        Private ReadOnly _clientArea As New UltraPanelClientArea()
        Private ReadOnly _appearance As New AppearanceSlot(AddressOf ApplyAppearance)

        Public Sub New()
            _clientArea.Dock = DockStyle.Fill
            Controls.Add(_clientArea)
        End Sub

        Public ReadOnly Property ClientArea As UltraPanelClientArea
            Get
                Return _clientArea
            End Get
        End Property

        Public Property Appearance As Appearance
            Get
                Return _appearance.Value
            End Get
            Set(value As Appearance)
                _appearance.Value = value
            End Set
        End Property

        Public Property StyleSetName As String

        Private Sub ApplyAppearance(a As Appearance)
            a.ApplyTo(Me)
            _clientArea.BackgroundImage = a.ImageValue
        End Sub

        ' The client area takes the panel's size at once, also while the panel's layout is suspended, so that
        ' the controls anchored in it keep their distances to the panel's edges.
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            _clientArea.Bounds = DisplayRectangle
        End Sub
    End Class

    ' A button that drops down the PopupMenuTool named by PopupItemKey from PopupItemProvider.
    Public Class UltraDropDownButton
        Inherits Button

        Public Property PopupItemKey As String
        Public Property PopupItemProvider As UltraToolbarsManager
        Public Property Style As SplitButtonDisplayStyle
        Public Property UseOsThemes As DefaultableBoolean
        Public Property StyleSetName As String

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If PopupItemProvider IsNot Nothing AndAlso Not String.IsNullOrEmpty(PopupItemKey) Then
                PopupItemProvider.ShowPopup(PopupItemKey, Me)
            End If
        End Sub
    End Class

    Public Class UltraSplitter
        Inherits Splitter

        Public Property Collapsed As Boolean
        Public Property RestoreExtent As Integer
        Public Property CollapseUIType As CollapseUIType
    End Class

    Public Class UltraExpandableGroupBoxPanel
        Inherits Panel
    End Class

    ' A group box whose header click folds it to its header or unfolds it to ExpandedSize.
    Public Class UltraExpandableGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Private Const HeaderHeight As Integer = 20
        Private _expanded As Boolean = True
        Private _expandedSize As Size

        Public Property BorderStyle As GroupBoxBorderStyle

        Public Property ExpandedSize As Size
            Get
                Return _expandedSize
            End Get
            Set(value As Size)
                _expandedSize = value
                If _expanded Then Size = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If _expanded = value Then Return
                _expanded = value
                For Each c As Control In Controls
                    c.Visible = value
                Next
                If value Then
                    If Not _expandedSize.IsEmpty Then Size = _expandedSize
                Else
                    _expandedSize = Size
                    Height = HeaderHeight
                End If
            End Set
        End Property

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y < HeaderHeight Then Expanded = Not Expanded
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Not _expanded Then
                For Each c As Control In Controls
                    c.Visible = False
                Next
            End If
        End Sub
    End Class

    Public Class UltraTileSettings
        Public Property ShowCloseButton As DefaultableBoolean
        Public Property ShowStateChangeButton As DefaultableBoolean
    End Class

    ' A tile of an UltraTilePanel: a caption bar with state and close buttons above the hosted control.
    Public Class UltraTile
        Inherits Panel
        Private ReadOnly _caption As New Label()
        Private ReadOnly _stateButton As New Button()
        Private ReadOnly _closeButton As New Button()
        Private ReadOnly _settings As New UltraTileSettings()
        Private _control As System.Windows.Forms.Control
        Private _state As TileState = TileState.Normal

        Public Sub New(caption As String)
            BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Dim bar As New Panel() With {.Dock = DockStyle.Top, .Height = 22}
            _caption.Text = caption
            _caption.Dock = DockStyle.Fill
            _caption.TextAlign = ContentAlignment.MiddleLeft
            _caption.Font = New Font(Font, FontStyle.Bold)
            For Each b In {_closeButton, _stateButton}
                b.Dock = DockStyle.Right
                b.Width = 22
                b.FlatStyle = FlatStyle.Flat
                b.FlatAppearance.BorderSize = 0
                bar.Controls.Add(b)
            Next
            _closeButton.Text = "x"
            _stateButton.Text = "+"
            bar.Controls.Add(_caption)
            Controls.Add(bar)
            Text = caption
            AddHandler _stateButton.Click, Sub() SetState(If(_state = TileState.Large, TileState.Normal, TileState.Large), False)
            AddHandler _closeButton.Click, Sub() Visible = False
        End Sub

        Public ReadOnly Property Settings As UltraTileSettings
            Get
                Return _settings
            End Get
        End Property

        Public Property Control As System.Windows.Forms.Control
            Get
                Return _control
            End Get
            Set(value As System.Windows.Forms.Control)
                If _control IsNot Nothing Then Controls.Remove(_control)
                _control = value
                If value IsNot Nothing Then
                    value.Dock = DockStyle.Fill
                    Controls.Add(value)
                    value.BringToFront()
                End If
            End Set
        End Property

        Public ReadOnly Property State As TileState
            Get
                Return _state
            End Get
        End Property

        Public Sub SetState(state As TileState, animate As Boolean)
            If _state = state Then Return
            _state = state
            _stateButton.Text = If(state = TileState.Large, "-", "+")
            Dim panel = TryCast(Parent, UltraTilePanel)
            If panel IsNot Nothing Then panel.OnTileStateChanged(Me)
        End Sub

        Friend Sub UpdateButtons()
            _closeButton.Visible = _settings.ShowCloseButton = DefaultableBoolean.True
            _stateButton.Visible = _settings.ShowStateChangeButton <> DefaultableBoolean.False
        End Sub
    End Class

    Public Class UltraTilesCollection
        Implements IEnumerable
        Private ReadOnly _owner As UltraTilePanel
        Private ReadOnly _tiles As New List(Of UltraTile)

        Friend Sub New(owner As UltraTilePanel)
            _owner = owner
        End Sub

        Public Function Add(tile As UltraTile) As UltraTile
            _tiles.Add(tile)
            tile.UpdateButtons()
            _owner.Controls.Add(tile)
            _owner.PerformLayout()
            Return tile
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _tiles.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraTile
            Get
                Return _tiles(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _tiles.GetEnumerator()
        End Function
    End Class

    Public Class TileStateChangedEventArgs
        Inherits EventArgs
        Public Sub New(tile As UltraTile)
            Me.Tile = tile
        End Sub
        Public ReadOnly Property Tile As UltraTile
    End Class

    ' Lays the normal tiles out in a grid and the large tiles in a band at LargeTilePosition.
    Public Class UltraTilePanel
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly _tiles As UltraTilesCollection

        Public Event TileStateChanged(sender As Object, e As TileStateChangedEventArgs)

        Public Sub New()
            _tiles = New UltraTilesCollection(Me)
        End Sub

        Public ReadOnly Property Tiles As UltraTilesCollection
            Get
                Return _tiles
            End Get
        End Property

        Public Property LargeTileOrientation As TileOrientation
        Public Property LargeTilePosition As LargeTilePosition = LargeTilePosition.Top
        Public Property MaximumVisibleLargeTiles As Integer = 1
        Public Property NormalModeDimensions As Size

        Friend Sub OnTileStateChanged(tile As UltraTile)
            If tile.State = TileState.Large AndAlso MaximumVisibleLargeTiles > 0 Then
                Dim large = _tiles.Cast(Of UltraTile)().Where(Function(t) t IsNot tile AndAlso t.State = TileState.Large).ToList()
                For i = 0 To large.Count - MaximumVisibleLargeTiles
                    large(i).SetState(TileState.Normal, False)
                Next
            End If
            PerformLayout()
            RaiseEvent TileStateChanged(Me, New TileStateChangedEventArgs(tile))
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim visible = _tiles.Cast(Of UltraTile)().Where(Function(t) t.Visible).ToList()
            Dim large = visible.Where(Function(t) t.State = TileState.Large).ToList()
            Dim normal = visible.Except(large).ToList()
            Dim area = ClientRectangle
            If large.Count > 0 Then
                Dim band = area
                If normal.Count > 0 Then
                    Select Case LargeTilePosition
                        Case LargeTilePosition.Left, LargeTilePosition.Right
                            band.Width = area.Width * 2 \ 3
                            If LargeTilePosition = LargeTilePosition.Right Then band.X = area.Right - band.Width
                            area = If(LargeTilePosition = LargeTilePosition.Right, New Rectangle(area.X, area.Y, area.Width - band.Width, area.Height), New Rectangle(band.Right, area.Y, area.Width - band.Width, area.Height))
                        Case Else
                            band.Height = area.Height * 2 \ 3
                            If LargeTilePosition = LargeTilePosition.Bottom Then band.Y = area.Bottom - band.Height
                            area = If(LargeTilePosition = LargeTilePosition.Bottom, New Rectangle(area.X, area.Y, area.Width, area.Height - band.Height), New Rectangle(area.X, band.Bottom, area.Width, area.Height - band.Height))
                    End Select
                End If
                ArrangeGrid(large, band, large.Count, 1)
                ArrangeGrid(normal, area, normal.Count, 1)
            ElseIf normal.Count > 0 Then
                Dim cols = If(NormalModeDimensions.Width > 0, NormalModeDimensions.Width, CInt(Math.Ceiling(Math.Sqrt(normal.Count))))
                ArrangeGrid(normal, area, cols, CInt(Math.Ceiling(normal.Count / cols)))
            End If
        End Sub

        Private Shared Sub ArrangeGrid(tiles As List(Of UltraTile), area As Rectangle, cols As Integer, rows As Integer)
            If tiles.Count = 0 Then Return
            Dim w = area.Width \ Math.Max(cols, 1), h = area.Height \ Math.Max(rows, 1)
            For i = 0 To tiles.Count - 1
                tiles(i).Bounds = New Rectangle(area.X + (i Mod cols) * w, area.Y + (i \ cols) * h, w, h)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.FormattedLinkLabel

    ' Shows the formatted text (XML-like markup) as plain text.
    Public Class UltraFormattedLinkLabel
        Inherits Label
        Private _value As Object

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                Dim s = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
                s = System.Text.RegularExpressions.Regex.Replace(s, "<br\s*/?>|</p>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                s = System.Text.RegularExpressions.Regex.Replace(s, "<[^>]+>", "")
                Text = System.Net.WebUtility.HtmlDecode(s)
            End Set
        End Property
    End Class

End Namespace
