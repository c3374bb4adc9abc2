' Generates a complete HTML page that shows a PDOK map with markers, for loading into a hosted
' browser control. Callers set map options on PDOKBuilder through write-only properties, add
' PDOKMarker objects, optionally supply a base KML document, and then call GetHTML. GetHTML writes
' the library scripts and a JavaScript config object into the head, and the config's "features"
' entry holds KML built from the markers. Each marker converts Dutch RD coordinates to WGS84 in
' its constructor through RD2WGS, and a marker whose conversion failed is skipped when the KML is
' built. When the map pinner is enabled, the page also gets a hidden form whose x and y field
' names are passed to the location tool in the config, and getMapPinnerInfo reads those fields
' back from the loaded document.
Imports System.Text
Imports System.Globalization
Imports System.Math
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Xml
Imports System.Linq
Imports System.Windows.Forms


Namespace PDOK
    ''' <summary>
    ''' Map marker whose position is converted when it is constructed; if conversion fails, every
    ''' field stays Nothing, and getMarkersKML uses that to leave the marker off the map.
    ''' </summary>
    Public Class PDOKMarker
        ''' <summary>
        ''' After construction this holds the latitude, not the RD x passed in, as a string made by
        ''' implicit conversion from Double, so its decimal separator follows the current culture.
        ''' </summary>
        Public gpsx As String
        ''' <summary>
        ''' Holds the longitude, in the same culture-dependent string form as gpsx.
        ''' </summary>
        Public gpsy As String
        Public Title As String
        Public Descripton As String
        Public HTMLDescription As String
        Public MarkerColor As String
        Public MarkerLetter As String
        Public MarkerLetterColor As String
        Public Flagtype As String

        ''' <summary>
        ''' Delegates to the flag-type constructor with "mt6", so the marker letter and colours stay
        ''' Nothing.
        ''' </summary>
        Sub New(gpsx As String, gpsy As String, title As String, description As String)
            Me.new(gpsx, gpsy, title, description, "mt6")
        End Sub

        ''' <summary>
        ''' Sets the pin letter and colours that addMarker2KML uses for style ids and the icon URL,
        ''' but leaves Flagtype Nothing.
        ''' </summary>
        Sub New(gpsx As String, gpsy As String, title As String, description As String, MarkerColor As String, MarkerLetter As String, MarkerLetterColor As String)
            Dim lat, lng As Double

            ' On a failed conversion nothing is assigned, including HTMLDescription, so the marker
            ' is filtered out before any code reads HTMLDescription.Length.
            If PDOKBuilder.RD2WGS(gpsx, gpsy, lat, lng) Then
                Me.gpsx = lat
                Me.gpsy = lng
                Me.Title = title
                Me.Descripton = description
                Me.MarkerColor = MarkerColor
                Me.MarkerLetter = MarkerLetter
                Me.MarkerLetterColor = MarkerLetterColor
                Me.HTMLDescription = ""
            End If
        End Sub

        ''' <summary>
        ''' Leaves the marker letter and colours Nothing; String.Format in addMarker2KML renders
        ''' them as empty, which gives style ids such as "sn___".
        ''' </summary>
        Sub New(gpsx As String, gpsy As String, title As String, description As String, flagtype As String)
            Dim lat, lng As Double

            If PDOKBuilder.RD2WGS(gpsx, gpsy, lat, lng) Then
                Me.gpsx = lat
                Me.gpsy = lng
                Me.Title = title
                Me.Descripton = description
                Me.HTMLDescription = ""
                Me.Flagtype = flagtype
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Collects map settings and markers and renders them into one HTML page; settings never set
    ''' render as 0, false, or empty strings through JavaScriptStringContent.
    ''' </summary>
    Public Class PDOKBuilder
        Private _ZoomLevel As Integer
        Private _CenterGpsX As String
        Private _CenterGpsY As String
        Private _ShowLayer As Boolean
        Private _ShowPopUp As Boolean
        Private _HoverPopUp As Boolean
        Private _BaseLayer As String
        Private _Layers As String
        Private _enableMapPinner As Boolean
        Private _baseKML As String
        ''' <summary>
        ''' ClearMarkers replaces this list rather than emptying it, and the constructor relies on
        ''' that to create the list before AddMarker is first used.
        ''' </summary>
        Private markers As List(Of PDOKMarker)

        ''' <summary>
        ''' When set, adds the hidden coordinate form to the body and the location-tool entries to
        ''' the config; getMapPinnerInfo depends on that form being present.
        ''' </summary>
        Public WriteOnly Property EnableMapPinner As Boolean
            Set(value As Boolean)
                _enableMapPinner = value
            End Set
        End Property
        Public Sub New()
            ClearMarkers()
        End Sub

        Public WriteOnly Property ZoomLevel As Integer
            Set(value As Integer)
                _ZoomLevel = value
            End Set
        End Property
        Public WriteOnly Property CenterGpsX As String
            Set(value As String)
                _CenterGpsX = value
            End Set
        End Property
        Public WriteOnly Property CenterGpsY As String
            Set(value As String)
                _CenterGpsY = value
            End Set
        End Property
        Public WriteOnly Property ShowLayer As Boolean
            Set(value As Boolean)
                _ShowLayer = value
            End Set
        End Property
        Public WriteOnly Property ShowPopUp As Boolean
            Set(value As Boolean)
                _ShowPopUp = value
            End Set
        End Property
        Public WriteOnly Property HoverPopUp As Boolean
            Set(value As Boolean)
                _HoverPopUp = value
            End Set
        End Property
        ''' <summary>
        ''' In Visual Basic a Nothing string compares equal to "", so both empty and Nothing select
        ''' the default "BRT".
        ''' </summary>
        Public WriteOnly Property BaseLayer As String
            Set(value As String)
                If value = "" Then
                    _BaseLayer = "BRT"
                Else
                    _BaseLayer = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same defaulting rule as BaseLayer; the comma-separated list is passed unchanged as
        ''' "pdoklayers".
        ''' </summary>
        Public WriteOnly Property Layers As String
            Set(value As String)
                If value = "" Then
                    _Layers = "BRT,CBS_GEMEENTEN"
                Else
                    _Layers = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stores KML text that getMarkersKML parses as its starting document; markers are added to
        ''' that document's Document/Folder element.
        ''' </summary>
        Public Sub AddBaseKML(value As String)
            _baseKML = value
        End Sub
        ''' <summary>
        ''' Returns the same instance for chaining; duplicates are not checked here, but markers
        ''' with equal titles merge into one placemark in addMarker2KML.
        ''' </summary>
        Public Function AddMarker(ByRef x As PDOKMarker) As PDOKMarker
            markers.Add(x)
            Return x
        End Function

        Public Sub ClearMarkers()
            markers = New List(Of PDOKMarker)
        End Sub

        ''' <summary>
        ''' The steps must run in document order because each one appends to the shared builder, and
        ''' the head script that defines createPDOKKaart has to come before the body script that
        ''' calls it.
        ''' </summary>
        Public Function GetHTML() As String
            Dim builder As New StringBuilder()
            ' Add the standard HTML.
            createStartHTML(builder)
            createHeaderHTML(builder)
            createBodyHTML(builder)
            createEndHTML(builder)
            ' Return the HTML.
            Return builder.ToString()
        End Function

        Private Sub createStartHTML(ByRef builder As StringBuilder)
            builder.Append("<!DOCTYPE html>").AppendLine()
            builder.Append("<html>").AppendLine()
        End Sub

        Private Sub createHeaderHTML(ByRef builder As StringBuilder)
            builder.Append("<head>").AppendLine()
            ' The library scripts are written before createPDOKScript because the config script
            ' assigns OpenLayers.ImgPath as soon as it runs.
            builder.Append("<script src=""http://geonovum.github.io/pdokkaart/api/js/OpenLayers.js""></script>").AppendLine()
            builder.Append("<script src=""http://geonovum.github.io/pdokkaart/api/js/proj4js-compressed.js""></script>").AppendLine()
            builder.Append("<script src=""http://geonovum.github.io/pdokkaart/api/js/pdok-api.js""></script>").AppendLine()
            builder.Append("<script src=""http://kaart.pdok.nl/api/js/pdok-markers.js""></script>").AppendLine()
            builder.Append("<script src=""http://kaart.pdok.nl/api/js/pdok-layers.js""></script>").AppendLine()
            builder.Append("<link rel=""stylesheet"" href=""http://geonovum.github.io/pdokkaart/api/styles/default/style.css"" type=""text/css"">").AppendLine()
            builder.Append("<link rel=""stylesheet"" href=""http://geonovum.github.io/pdokkaart/api/styles/api.css"" type=""text/css"">").AppendLine()
            createPDOKScript(builder)
            builder.Append("</head> ").AppendLine()
        End Sub

        Private Sub createBodyHTML(ByRef builder As StringBuilder)
            builder.Append("<body>").AppendLine()
            ' The form and its inputs use the names "mappinner", "x" and "y", which the config's
            ' location-tool fields and getMapPinnerInfo both refer to.
            If _enableMapPinner = True Then
                builder.Append("<div name='mappinner' style='display:none'>").AppendLine()
                builder.Append("<form name='mappinner'>").AppendLine()
                builder.Append("X-coordinaat in RD: <input id='x' name= 'x' type='text' />").AppendLine()
                builder.Append("Y-coordinaat in RD: <input id='y' name= 'y' type='text' />").AppendLine()
                builder.Append("</form>").AppendLine()
                builder.Append("</div>").AppendLine()
            End If
            builder.Append("<div id='map'></div>").AppendLine()
            ' Runs after the map div exists and calls the function defined in the head script.
            builder.Append("<script>var  api = createPDOKKaart();</script>").AppendLine()
            builder.Append("</body>").AppendLine()
        End Sub

        Private Sub createEndHTML(ByRef builder As StringBuilder)
            builder.Append("</html>").AppendLine()
        End Sub

        ''' <summary>
        ''' Writes the config object literal; string settings go into single-quoted literals through
        ''' JavaScriptStringContent, while numbers and booleans are written bare.
        ''' </summary>
        Sub createPDOKScript(ByRef builder As StringBuilder)
            builder.Append("<script>").AppendLine()
            builder.Append("OpenLayers.ImgPath=""http://kaart.pdok.nl/api/img/"";").AppendLine()
            builder.Append("var config = {").AppendLine()
            builder.Append("""zoom"":" & _ZoomLevel & ",").AppendLine()
            builder.Append("""baselayer"":'" & JavaScriptStringContent(_BaseLayer) & "',").AppendLine()
            ' IIf returns an Object, and concatenation turns it into the bare text true or false
            ' that JavaScript expects.
            builder.Append("""showlayerswitcher"":" & IIf(_ShowLayer, "true", "false") & ",").AppendLine()
            builder.Append("""showPopup"":" & IIf(_ShowPopUp, "true", "false") & ",").AppendLine()
            builder.Append("""hoverPopup"":" & IIf(_HoverPopUp, "true", "false") & ",").AppendLine()
            ' The centre is sent as one "x,y" string; the two parts are escaped separately so the
            ' separating comma is kept.
            builder.Append("""loc"": '" & JavaScriptStringContent(_CenterGpsX) & "," & JavaScriptStringContent(_CenterGpsY) & "',").AppendLine()
            builder.Append("""pdoklayers"": '" & JavaScriptStringContent(_Layers) & "',").AppendLine()
            ' These entries come before layersdef, which is written last without a trailing comma.
            If _enableMapPinner = True Then
                builder.Append("""locationtool"": true,").AppendLine()
                builder.Append("""locationtoolstyle"": 'mt0',").AppendLine()
                builder.Append("""locationtoolxfield"": 'x',").AppendLine()
                builder.Append("""locationtoolyfield"": 'y',").AppendLine()
                builder.Append("""locationtoolzmin"": 2,").AppendLine()
                builder.Append("""locationtoolzmax"": 14,").AppendLine()
            End If
            builder.Append("""markersdef"":'http://kaart.pdok.nl/api/js/pdok-markers.js',").AppendLine()
            builder.Append("""layersdef"":'http://kaart.pdok.nl/api/js/pdok-layers.js'").AppendLine()
            Dim kml = getMarkersKML()
            If kml.Length > 0 Then
                ' The leading comma continues the object after layersdef, and the whole KML
                ' document becomes one escaped JavaScript string.
                builder.Append(String.Format(",""features"":'{0}'", JavaScriptStringContent(kml)))
            End If
            builder.Append("};").AppendLine()
            ' Wrapping construction in a function means the API object is created only when the
            ' body script calls it, after the map div exists.
            builder.Append("function createPDOKKaart() {var api = new Pdok.Api(config);return api;}").AppendLine()
            builder.Append("</script>").AppendLine()
        End Sub

        Private Shared Function JavaScriptStringContent(value As String) As String
            ' Nothing yields an empty literal, which is how unset settings are rendered.
            If value Is Nothing Then Return ""
            Dim sb As New StringBuilder(value.Length)
            For Each c As Char In value
                Select Case c
                    Case "\"c
                        sb.Append("\\")
                    Case "'"c
                        sb.Append("\'")
                    Case """"c
                        sb.Append("\""")
                    Case Else
                        Dim code As Integer = AscW(c)
                        If code < 32 OrElse c = "<"c OrElse c = ">"c OrElse c = "&"c OrElse code = &H2028 OrElse code = &H2029 Then
                            sb.Append("\u").Append(code.ToString("x4", CultureInfo.InvariantCulture))
                        Else
                            sb.Append(c)
                        End If
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Builds the KML for the "features" entry, starting from either the base KML or a new
        ''' kml/Document/Folder skeleton, and adds one placemark per converted marker to the Folder.
        ''' </summary>
        Private Function getMarkersKML() As String
            Dim xmlDoc As XmlDocument
            Dim xmlDocEle, xmlFolderEle, xmlKmlEle As System.Xml.XmlElement
            Dim xmlKmlNamespace As String = "http://www.opengis.net/kml/2.2"
            Dim ns As XmlNamespaceManager

            If Not String.IsNullOrEmpty(_baseKML) Then
                xmlDoc = New XmlDocument()
                xmlDoc.LoadXml(_baseKML)
                xmlDocEle = xmlDoc.DocumentElement
                ns = New XmlNamespaceManager(xmlDoc.NameTable)
                ' Prefix x is bound to the root element's own namespace so the XPath matches
                ' whatever namespace the base KML uses; an unprefixed name would match only
                ' elements with no namespace.
                ns.AddNamespace("x", xmlDocEle.NamespaceURI)
                ' Only the first Document/Folder under the root receives the markers.
                xmlFolderEle = xmlDocEle.SelectSingleNode("x:Document/x:Folder", ns)
            Else
                ' The skeleton puts all three elements in the KML 2.2 namespace, and addMarker2KML
                ' reads that namespace back from the folder.
                xmlDoc = New XmlDocument()
                xmlDocEle = xmlDoc.CreateElement("kml", xmlKmlNamespace)
                xmlDoc.AppendChild(xmlDocEle)
                xmlKmlEle = xmlDoc.CreateElement("Document", xmlKmlNamespace)
                xmlDocEle.AppendChild(xmlKmlEle)
                xmlFolderEle = xmlDoc.CreateElement("Folder", xmlKmlNamespace)
                xmlKmlEle.AppendChild(xmlFolderEle)
            End If

            If markers.Count > 0 Then
                ' A marker whose coordinates did not convert has no position and is left off the map.
                For Each marker In markers
                    If marker.gpsx IsNot Nothing Then addMarker2KML(xmlFolderEle, marker)
                Next
            End If

            ' The document is serialised to a single string, which createPDOKScript then escapes
            ' into the config.
            Return xmlDoc.OuterXml
        End Function

        ''' <summary>
        ''' Builds an XPath 1.0 string literal for any text, since XPath has no escape character;
        ''' for example, it's becomes "it's", and a'b"c becomes concat('a',"'",'b"c').
        ''' </summary>
        Private Shared Function XPathLiteral(value As String) As String
            If value Is Nothing Then value = ""
            If Not value.Contains("'") Then Return "'" & value & "'"
            If Not value.Contains("""") Then Return """" & value & """"
            Return "concat('" & value.Replace("'", "',""'"",'") & "')"
        End Function

        ''' <summary>
        ''' Adds or reuses a Placemark for the marker, creates the shared Style and StyleMap the
        ''' first time a letter and colour combination appears, and appends a description; it
        ''' returns True on every path that completes.
        ''' </summary>
        Private Function addMarker2KML(ByRef xmlFolderEle As System.Xml.XmlElement, ByRef PDOKMarker As PDOKMarker) As Boolean
            Dim xmlKmlNamespace As String = xmlFolderEle.NamespaceURI
            Dim xmlPlacemarkEle, xmlNodeEle, xmlStyleEle As System.Xml.XmlElement
            Dim xmlDoc As System.Xml.XmlDocument = xmlFolderEle.OwnerDocument
            Dim xmlDocEle As System.Xml.XmlElement = xmlDoc.DocumentElement
            ' Expects the root's first child to be the Document that contains the folder, because
            ' styles are inserted into it just before the folder.
            Dim xmlKmlEle As System.Xml.XmlElement = xmlDocEle.FirstChild
            Dim ns = New XmlNamespaceManager(xmlDoc.NameTable)
            ns.AddNamespace("x", xmlDocEle.NamespaceURI)
            ' Style ids are built from the letter, colour and letter colour, so markers sharing
            ' all three share one Style and StyleMap; letter A, colour FF0000 and letter colour
            ' 000000 give sn_A_FF0000_000000 and msn_A_FF0000_000000.
            Dim MarkerID As String = String.Format("sn_{0}_{1}_{2}", PDOKMarker.MarkerLetter, PDOKMarker.MarkerColor, PDOKMarker.MarkerLetterColor)
            Dim MarkerMapID As String = String.Format("msn_{0}_{1}_{2}", PDOKMarker.MarkerLetter, PDOKMarker.MarkerColor, PDOKMarker.MarkerLetterColor)
            ' The icon is a lettered pin image from a public chart service, requested with the
            ' same three values separated by |.
            Dim markerURL As String = String.Format("http://chart.apis.google.com/chart?chst=d_map_pin_letter&chld={0}|{1}|{2}", PDOKMarker.MarkerLetter, PDOKMarker.MarkerColor, PDOKMarker.MarkerLetterColor)

            ' The StyleMap is built with LINQ to XML in no namespace, and its "normal" pair points
            ' at the Style through "#" followed by MarkerID.
            Dim xmlStyleMapXE = New XElement(XName.Get("StyleMap"))
            xmlStyleMapXE.Add(New XAttribute(XName.Get("id"), MarkerMapID))
            With xmlStyleMapXE
                .Add(New XElement(XName.Get("Pair"),
                       New XElement(XName.Get("key"), "normal"),
                       New XElement(XName.Get("styleUrl"), New XText("#"), New XText(MarkerID)))
                )
            End With
            ' A placemark with the same name that already has a Point is reused, so markers with
            ' equal titles end up as one point carrying several descriptions.
            Dim placemarkXPath As String = String.Format("x:Placemark[x:name={0} and x:Point]", XPathLiteral(PDOKMarker.Title))
            If xmlFolderEle.SelectSingleNode(placemarkXPath, ns) IsNot Nothing Then
                xmlPlacemarkEle = xmlFolderEle.SelectSingleNode(placemarkXPath, ns)
            Else
                ' A new placemark gets a name, a Point with coordinates, and a styleUrl that
                ' points at the StyleMap.
                xmlPlacemarkEle = xmlDoc.CreateElement("Placemark", xmlKmlNamespace)
                xmlFolderEle.AppendChild(xmlPlacemarkEle)
                xmlNodeEle = xmlDoc.CreateElement("name", xmlKmlNamespace)
                xmlNodeEle.InnerText = PDOKMarker.Title
                xmlPlacemarkEle.AppendChild(xmlNodeEle)
                xmlNodeEle = xmlDoc.CreateElement("Point", xmlKmlNamespace)
                xmlPlacemarkEle.AppendChild(xmlNodeEle)
                ' KML coordinates are ordered longitude,latitude, hence gpsy comes first; commas
                ' become dots because the strings may carry a comma decimal separator, so 52,1 and
                ' 5,3 give 5.3,52.1.
                xmlNodeEle.AppendChild(xmlDoc.CreateElement("coordinates", xmlKmlNamespace)).InnerText = PDOKMarker.gpsy.Replace(",", ".") & "," & PDOKMarker.gpsx.Replace(",", ".")
                xmlNodeEle = xmlDoc.CreateElement("styleUrl")
                xmlNodeEle.InnerText = "#" & MarkerMapID
                xmlPlacemarkEle.AppendChild(xmlNodeEle)
                ' The unprefixed XPath matches only Style children with no namespace, which is how
                ' this method creates them; a Style is added only when none with this id exists
                ' yet.
                If (Not xmlKmlEle.SelectSingleNode("Style[@id='" & MarkerID & "']") Is Nothing) = False Then
                    xmlStyleEle = xmlDoc.CreateElement("Style")
                    ' Styles are placed inside Document, ahead of the folder.
                    xmlKmlEle.InsertBefore(xmlStyleEle, xmlFolderEle)
                    xmlStyleEle.SetAttribute("id", MarkerID)
                    Dim xmlIconStyleEle As System.Xml.XmlElement = xmlDoc.CreateElement("IconStyle")
                    xmlStyleEle.AppendChild(xmlIconStyleEle)
                    Dim xmlHrefEle As System.Xml.XmlElement = xmlDoc.CreateElement("Icon")
                    xmlIconStyleEle.AppendChild(xmlHrefEle)
                    Dim xmlIconEle As System.Xml.XmlElement = xmlDoc.CreateElement("href")
                    xmlHrefEle.AppendChild(xmlIconEle)
                    ' A CDATA section keeps the & and | characters of the URL unescaped in the
                    ' serialised KML.
                    Dim cdata As System.Xml.XmlCDataSection = xmlDoc.CreateCDataSection(markerURL)
                    xmlIconEle.AppendChild(cdata)
                    ' The hotSpot element anchors the icon 20 pixels across and 2 pixels up from
                    ' the image's lower-left corner.
                    xmlHrefEle = xmlDoc.CreateElement("hotSpot")
                    xmlIconStyleEle.AppendChild(xmlHrefEle)
                    xmlHrefEle.SetAttribute("x", "20")
                    xmlHrefEle.SetAttribute("y", "2")
                    xmlHrefEle.SetAttribute("xunits", "pixels")
                    xmlHrefEle.SetAttribute("yunits", "pixels")
                End If
                ' The same existence check is made for the StyleMap, which is converted from the
                ' XElement and imported because it belongs to another XmlDocument.
                If (Not xmlKmlEle.SelectSingleNode("StyleMap[@id='" & MarkerMapID & "']") Is Nothing) = False Then
                    xmlStyleEle = xmlDoc.ImportNode(ToXMLElement(xmlStyleMapXE), True)
                    xmlKmlEle.InsertBefore(xmlStyleEle, xmlFolderEle)
                End If
            End If

            ' A description is appended on every call, including when the placemark is reused.
            Dim xmlDESCRIPTIONNode As System.Xml.XmlNode = xmlPlacemarkEle.AppendChild(xmlDoc.CreateElement("description", xmlKmlNamespace))
            ' A plain description is set through InnerText, which the DOM escapes itself.
            If PDOKMarker.HTMLDescription.Length = 0 Then
                xmlDESCRIPTIONNode.InnerText = PDOKMarker.Descripton
            Else
                ' The wrapped HTML is escaped before it is assigned to InnerXml, so it is stored
                ' as text rather than child elements; & is replaced first so the later entities
                ' are not escaped again, and apostrophes become double quotes. For example,
                ' <b>x</b> is stored as the text <html><body><b>x</b></body></html>.
                xmlDESCRIPTIONNode.InnerXml = String.Format("<html><body>{0}</body></html>", PDOKMarker.HTMLDescription).Replace("&", "&amp;").Replace("<", "&lt;").Replace("'", """").Replace(">", "&gt;")
            End If
            xmlDESCRIPTIONNode = Nothing

            addMarker2KML = True
        End Function

        ''' <summary>
        ''' Turns an XElement into an XmlNode owned by a temporary XmlDocument, so callers must
        ''' ImportNode it before inserting it into another document.
        ''' </summary>
        Private Function ToXMLElement(ByRef x As XElement) As XmlNode
            Return New XmlDocument().ReadNode(x.CreateReader())
        End Function
        ''' <summary>
        ''' Reads the x and y input values from the mappinner form of the page loaded in a browser
        ''' control; x is copied even when empty, but the result is True only when y has a value.
        ''' The form exists only if the page was generated with EnableMapPinner set.
        ''' </summary>
        Public Function getMapPinnerInfo(ByRef document As HtmlDocument, ByRef x As String, ByRef y As String) As Boolean
            getMapPinnerInfo = False
            For Each htmlElement As HtmlElement In document.Forms("mappinner").GetElementsByTagName("input")
                If htmlElement.Name = "x" Then
                    x = htmlElement.GetAttribute("value")
                End If
                If htmlElement.Name = "y" Then
                    y = htmlElement.GetAttribute("value")
                    If htmlElement.GetAttribute("value").Length > 0 Then
                        getMapPinnerInfo = True
                    End If
                End If
            Next
        End Function
        ''' <summary>
        ''' Converts RD x and y strings to WGS84 latitude (fWgs) and longitude (lWgs); it returns
        ''' False, leaving both outputs unchanged, when either string is not numeric or the values
        ''' fall outside the RD range.
        ''' </summary>
        Public Shared Function RD2WGS(xRD As String, yRD As String, ByRef fWgs As Double, ByRef lWgs As Double) As Boolean
            Dim xRDD, yRDD As Double
            Dim dF, dL As Double

            ' Parsing uses Dutch rules (comma as decimal separator, dot as group separator),
            ' whatever the current culture is.
            Dim culture As CultureInfo = CultureInfo.CreateSpecificCulture("nl-NL")

            If IsNumeric(xRD) = True Then
                ' When there is no comma, dots are read as decimal points by turning them into
                ' commas, so 155000.5 parses as 155000,5; a value that contains a comma is parsed
                ' as it is.
                If xRD.Contains(",") = False Then
                    xRDD = Double.Parse(xRD.Replace(".", ","), NumberStyles.Number, culture)
                Else
                    xRDD = Double.Parse(xRD, NumberStyles.Number, culture)
                End If
            Else
                Return False
            End If

            If IsNumeric(yRD) = True Then
                If yRD.Contains(",") = False Then
                    yRDD = Double.Parse(yRD.Replace(".", ","), NumberStyles.Number, culture)
                Else
                    yRDD = Double.Parse(yRD, NumberStyles.Number, culture)
                End If
            Else
                Return False
            End If


            ' A y below the RD range is taken to be a latitude/longitude pair already, and is
            ' passed through unconverted with x returned as latitude: ("52.1", "5.3") gives 52.1
            ' and 5.3.
            If yRDD < 290000 Then
                fWgs = xRDD
                lWgs = yRDD
                Return True
            End If

            ' Values with extra digits are scaled down by tens until they are in range, so x
            ' 1550000 becomes 155000 and y 4630000 becomes 463000.
            Do While xRDD > 300000
                xRDD = xRDD / 10
            Loop

            Do While yRDD > 630000
                yRDD = yRDD / 10
            Loop

            ' After the loops, a y can still end up too small (700000 becomes 70000) and x can be
            ' below -7000; either case is rejected.
            If (yRDD < 290000 Or yRDD > 630000 Or xRDD < -7000 Or xRDD > 300000) Then
                Return False
            Else
                ' RD-stelsel naar WGS84 coordinaten

                'x0, y0 is de oorsprong van het RD-stelsel
                Dim X0 As Double = 155000.0
                Dim Y0 As Double = 463000.0

                'f0 en l0 zijn de lengte- en breedtegraad van de oorsprong van het RD-stelsel in decimale graden
                Dim f0 As Double = 52.156160556
                Dim l0 As Double = 5.387638889

                'tabel met constanten die een RD-coordinaat convert naar WGS84 coordinaten
                Dim K01 As Double = 3236.0331637
                Dim L10 As Double = 5261.3028966
                Dim K20 As Double = -32.5915821
                Dim L11 As Double = 105.9780241
                Dim K02 As Double = -0.2472814
                Dim L12 As Double = 2.4576469
                Dim K21 As Double = -0.8501341
                Dim L30 As Double = -0.8192156
                Dim K03 As Double = -0.0655238
                Dim L31 As Double = -0.0560092
                Dim K22 As Double = -0.0171137
                Dim L13 As Double = 0.0560089
                Dim K40 As Double = 0.0052771
                Dim L32 As Double = -0.0025614
                Dim K23 As Double = -0.0003859
                Dim L14 As Double = 0.001277
                Dim K41 As Double = 0.0003314
                Dim L50 As Double = 0.0002574
                Dim K04 As Double = 0.0000371
                Dim L33 As Double = -0.0000973
                Dim K42 As Double = 0.0000143
                Dim L51 As Double = 0.0000293
                Dim K24 As Double = -0.000009
                Dim L15 As Double = 0.0000291

                ' Offsets from the RD origin, in units of 100 km; at the origin both offsets are
                ' 0.
                dF = (xRDD - X0) * (10 ^ -5)
                dL = (yRDD - Y0) * (10 ^ -5)

                Dim dF_tot, dL_tot As Double
                Dim phi, lambda As Double

                'Bereken lengte- en breedtegraad in decimale graden
                dF_tot = (K01 * dL) + (K20 * (dF ^ 2)) + (K02 * (dL ^ 2)) + (K21 * (dF ^ 2) * dL) + (K03 * (dL ^ 3))
                dF_tot = dF_tot + (K40 * (dF ^ 4)) + (K22 * (dF ^ 2) * (dL ^ 2)) + (K04 * (dL ^ 4)) + (K41 * (dF ^ 4) * dL)
                dF_tot = dF_tot + (K23 * (dF ^ 2) * (dL ^ 3)) + (K42 * (dF ^ 4) * (dL ^ 2)) + (K24 * (dF ^ 2) * (dL ^ 4))
                ' The series gives seconds of arc, so dividing by 3600 yields degrees in the
                ' Bessel datum.
                phi = f0 + (dF_tot / 3600)

                dL_tot = (L10 * dF) + (L11 * dF * dL) + (L30 * (dF ^ 3)) + (L12 * dF * (dL ^ 2)) + (L31 * (dF ^ 3) * dL)
                dL_tot = dL_tot + (L13 * dF * (dL ^ 3)) + (L50 * (dF ^ 5)) + (L32 * (dF ^ 3) * (dL ^ 2)) + (L14 * dF * (dL ^ 4))
                dL_tot = dL_tot + (L51 * (dF ^ 5) * dL) + (L33 * (dF ^ 3) * (dL ^ 3)) + (L15 * dF * (dL ^ 5))
                lambda = l0 + (dL_tot / 3600)

                'Gebruik Bessel
                'Bepaal fWgs
                fWgs = phi + (((-96.862 - ((phi - 52) * 11.714) - ((lambda - 5) * 0.125)) * (10 ^ -5)))
                'Bepaal LWgs
                lWgs = lambda + ((((phi - 52) * 0.329) + (-37.902) - ((lambda - 5) * 14.667)) * (10 ^ -5))

                ' The two lines above shift the Bessel latitude and longitude to approximate WGS84
                ' using linear corrections in units of 1e-5 degrees; at the origin, phi
                ' 52.156160556 and lambda 5.387638889 become about 52.155173 and 5.387204.
                Return True
            End If

        End Function
    End Class


End Namespace
