Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.Shared.Library.Extensions.StringExtensions
Imports BelmeDex.AldeNor.Library
Public Class PDOKMapControl

    Dim pdokBuilder As Galderia.SAM.Library.PDOK.PDOKBuilder
    
    Public Sub New()
        InitializeComponent()
        pdokBuilder = New Galderia.SAM.Library.PDOK.PDOKBuilder()
    End Sub

    ''' <summary>
    ''' Builds an IN clause from the keys. For example, keys 5 and 9 give " AND TAB033.KEYID IN
    ''' (5,9)" once the trailing comma is cut off. An empty list leaves the filter empty, so no key
    ''' restriction is added. Key 0 is passed on as the selected key.
    ''' </summary>
    Public Sub LoadData(ByVal keys As ArrayList)
        Dim filter As String = ""
        If keys.Count > 0 Then
            filter &= " AND TAB033.KEYID IN ("
            For Each key As Integer In keys
                filter &= key.ToString & ","
            Next
            filter = filter.Left(filter.Length - 1) & ")"
        End If
        LoadData(0, filter)
    End Sub

    Public Sub LoadData(ByVal key As Integer, ByVal filter As String)
        Dim dt As DataTable = Nothing
        ' MAPTTFIELD1 holds an optional SQL expression. When it is set, it is added to the select
        ' list as column TT1 through placeholder {1}, while the filter goes to the end of the
        ' WHERE clause through {0}.
        Dim tt1 As String = GetAdminInfo("MAPTTFIELD1", "", False)
        If tt1.Length > 0 Then tt1 = String.Format(", ({0}) AS TT1", tt1)
        Dim strSql As String = String.Format("SELECT TAB033.KEYID AS KEYID, TAB033.FLD_ID AS FLD_ID, TAB033.FLD_OM AS FLD_OM, TAB033.FLU003, TAB033.FLU004, TAB002.FLD_OM as ObjectType, ISNULL(TAB002.FLU001, '00FF00') AS MCOLOR, ISNULL(TBU020.FLU002,'') AS STATIONID {1} FROM TBU020 RIGHT JOIN (TAB002 RIGHT JOIN TAB033  ON TAB002.KEYID = TAB033.FLD006) ON TBU020.FLU004 = TAB033.KEYID AND TBU020.FLU005 IS NULL WHERE TAB033.FLU060 = '1' AND NOT TAB033.FLU003 IS NULL AND NOT TAB033.FLU004 IS NULL {0}", filter, tt1)

        ' Markers are rebuilt only when GetDataDB returns True; otherwise the map is left as it
        ' was.
        If Main.SW.GetDataDB(dt, strSql, "TAB033", "") Then
            LoadData(dt, key)
        End If
    End Sub

    Public Sub LoadData(ByVal key As Integer)
        LoadData(key, "")
    End Sub

    Public Sub LoadData(ByRef dt As DataTable, ByVal key As Integer)
        Dim nlCI As Globalization.CultureInfo = Globalization.CultureInfo.CreateSpecificCulture("nl-NL")

        pdokBuilder.AddBaseKML(GetAdminInfo("KML", "", True))
        pdokBuilder.ClearMarkers()

        Dim dr As DataRow
        Dim keyField As String
        ' Tables passed directly to this overload may use ID instead of KEYID as their key column.
        If dt.Columns.Contains("KEYID") Then
            keyField = "KEYID"
        Else
            keyField = "ID"
        End If
        For Each dr In dt.Rows
            Dim xCoor As Double
            Dim yCoor As Double

            Try
                ' Coordinates are parsed with the nl-NL culture, so "1.234,5" gives 1234.5. They
                ' are turned back into text with the current culture when the marker is created.
                xCoor = Double.Parse(dr("FLU003").ToString(), Globalization.NumberStyles.Number, nlCI)
                yCoor = Double.Parse(dr("FLU004").ToString(), Globalization.NumberStyles.Number, nlCI)

                If key = dr(keyField) Then
                    pdokBuilder.AddMarker(New Library.PDOK.PDOKMarker(xCoor.ToString(), yCoor.ToString(), dr("FLD_ID"), dr("FLD_OM"), dr("MCOLOR").ToString(), dr("ObjectType").ToString().Left(1), "000000"))
                Else
                    Dim m As Library.PDOK.PDOKMarker = pdokBuilder.AddMarker(New Library.PDOK.PDOKMarker(xCoor.ToString(), yCoor.ToString(), dr("FLD_ID"), dr("FLD_OM"), dr("MCOLOR").ToString(), dr("ObjectType").ToString().Left(1), "000000"))
                    Dim ZoekBalloonContents As String = "<table class='right' border='0' cellspacing='0' cellpadding='5'><tbody><tr><td><p><a href='SAM://SAM/{0}'>{1}</a><br />{3}<br />{2}<br />{7}</p><p><b>Lokatie</b><br />{4}<br />{5} {6}</p></td></tr></tbody></table>"
                    m.HTMLDescription = String.Format(ZoekBalloonContents, System.Net.WebUtility.HtmlEncode(dr(keyField).ToString()), System.Net.WebUtility.HtmlEncode(dr("FLD_ID").ToString()), System.Net.WebUtility.HtmlEncode(dr("FLD_OM").ToString()), System.Net.WebUtility.HtmlEncode(dr("ObjectType").ToString()), "Straat", "POSTCODE", "PLAATS", "")
                End If

            Catch ex As Exception
                ' Choosing Cancel stops adding the remaining rows, but the map is still refreshed
                ' with the markers added so far.
                If MsgBox(String.Format("Het laden van object {0} in PDOK gaat fout.", dr("FLD_ID")), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    Exit For
                End If
            End Try

        Next
        refreshBrowser()
    End Sub

    Private Sub refreshBrowser()

        pdokBuilder.ZoomLevel = GetAdminInfo("ZOOMLEVEL", "6", False)

        Dim posLAT As Double = Double.Parse(GetAdminInfo("POSLAT", "0", False), Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CreateSpecificCulture("nl-NL"))
        Dim posLNG As Double = Double.Parse(GetAdminInfo("POSLNG", "0", False), Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CreateSpecificCulture("nl-NL"))

        ' A stored POSLNG is used for the centre only when it is above 290000, with POSLAT as X
        ' and POSLNG as Y. Otherwise the fixed centre below is used.
        If (posLNG > 290000) Then
            pdokBuilder.CenterGpsX = posLAT
            pdokBuilder.CenterGpsY = posLNG
        Else
            pdokBuilder.CenterGpsX = "106250.64"
            pdokBuilder.CenterGpsY = "428761.04"
        End If

        pdokBuilder.ShowLayer = False
        pdokBuilder.ShowPopUp = True
        pdokBuilder.HoverPopUp = False
        pdokBuilder.BaseLayer = ""
        pdokBuilder.Layers = ""

        PDOKBrowser.DocumentText = pdokBuilder.GetHTML()
    End Sub
    
    Private Sub PDOKBrowser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles PDOKBrowser.Navigating
        ' Cancelling the navigation keeps the map page loaded while the object is opened in the
        ' main form.
        If e.Url.ToString.ToUpper.StartsWith("SAM://SAM/") Then
            e.Cancel = True
            Main.MainForm.OpenObject(e.Url.ToString.GetLastToken("/"c), 0, 0, 0, 0)
        End If
    End Sub
End Class
