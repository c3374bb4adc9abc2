' Gives callers one data-access object that runs queries, updates, authorization checks and file
' transfers either through a SOAP webservice client or through a local COM object, with the
' _connectedWebservice flag choosing the branch. The dataPath constructors and Open overloads
' create and open _com. The URL forms go through CreateClass, which sets the flag, stores or looks
' up the WebServiceData holding the data id and user id, and calls openWebservice to build the
' client and check it with a tick round trip. Most webservice methods rebuild a missing client
' from the remembered URL, proxy and HTTP 1.0 choice, pass _wsData.DataId and UserId with each
' call, and repeat a call only after a WebException, at most three attempts. Failures mostly come
' back as a False or zero result plus text in a ByRef parameter rather than as exceptions.
Imports BelmeDex.Shared.Library.Extensions

Public Class ConnectTo
#Region "IDisposable Support"
	Implements IDisposable

	''' <summary>
	''' Local back end used when _connectedWebservice is False; it is assigned only by the dataPath
	''' constructors and the COM Open overloads, so after a webservice-only setup it stays Nothing.
	''' </summary>
	Protected _com As COM
	''' <summary>
	''' Mode switch read by every data method: True sends the call to _ws, False to _com;
	''' CreateClass sets it to True before the connection attempt, so even a failed open leaves the
	''' object in webservice mode.
	''' </summary>
	Protected _connectedWebservice As Boolean
	''' <summary>
	''' Webservice client; when it is Nothing the data methods rebuild it through openWebservice
	''' with wsUrl, wsProxy and useHTTP10.
	''' </summary>
	Private _ws As Global.BelmeDex.AldeNor.Library.DraviLor.AldeNor.Services.WebServices.AldeNor.AldeNor
	''' <summary>
	''' Carries the DataId and UserId sent as the last two arguments of each webservice call.
	''' </summary>
	Protected _wsData As WebServiceData
	''' <summary>
	''' Together with wsProxy and useHTTP10, remembers how the client was built so a lazy reopen
	''' uses the same settings; wsUrl is stored only when a non-empty URL was given.
	''' </summary>
	Private wsUrl As String
	Private wsProxy As Net.WebProxy
	Private useHTTP10 As Boolean
	''' <summary>
	''' Root folder for the COM branch; the Temp and Documents\&lt;admin&gt; folders used by the
	''' upload methods are built under it.
	''' </summary>
	Protected dataPath As String
	Private disposedValue As Boolean

	''' <summary>
	''' Disposes _com and clears it; an exception during that, including the one raised when _com is
	''' Nothing in webservice mode, is swallowed, and the Finally still sets the field to Nothing.
	''' </summary>
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
				Try
					_com.Dispose()
				Catch ex As System.Exception
				Finally
					_com = Nothing
				End Try
			End If
		End If
	End Sub
	Public Sub Dispose() Implements IDisposable.Dispose
		' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
		Dispose(True)
	End Sub
#End Region

	Public Sub New()
		' leeg
	End Sub

	''' <summary>
	''' Creates the COM back end right away with log level 0; the object stays in COM mode because
	''' _connectedWebservice keeps its default False.
	''' </summary>
	Public Sub New(ByVal dataPath As String, ByVal adminId As Int32, ByVal userId As Int32)
		_com = New COM(dataPath, adminId, userId, 0)
		Me.dataPath = dataPath
	End Sub

	Public Sub New(ByVal dataPath As String, ByVal adminId As Int32, ByVal userId As Int32, ByVal logLevel As Int32)
		_com = New COM(dataPath, adminId, userId, logLevel)
		Me.dataPath = dataPath
	End Sub

	''' <summary>
	''' The webservice constructors all hand over to CreateClass and ignore its Boolean result; only
	''' the overloads with a ByRef error let the caller see why opening failed.
	''' </summary>
	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal wsData As WebServiceData)
		CreateClass(wsUrl, proxy, wsData, "")
	End Sub

	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal wsData As WebServiceData, ByRef [error] As String)
		CreateClass(wsUrl, proxy, wsData, [error])
	End Sub

	Public Sub New(ByVal wsUrl As String, ByVal wsData As WebServiceData)
		CreateClass(wsUrl, Nothing, wsData, "")
	End Sub

	Public Sub New(ByVal wsUrl As String, ByVal wsData As WebServiceData, ByRef [error] As String)
		CreateClass(wsUrl, Nothing, wsData, [error])
	End Sub

	''' <summary>
	''' Overloads without WebServiceData send data id 0 and user id 0 with every call.
	''' </summary>
	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByRef [error] As String)
		CreateClass(wsUrl, proxy, New WebServiceData(0, 0), [error])
	End Sub

	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy)
		CreateClass(wsUrl, proxy, New WebServiceData(0, 0), "")
	End Sub

	Public Sub New(ByVal wsUrl As String, ByRef [error] As String)
		CreateClass(wsUrl, Nothing, New WebServiceData(0, 0), [error])
	End Sub

	Public Sub New(ByVal wsUrl As String)
		CreateClass(wsUrl, Nothing, New WebServiceData(0, 0), "")
	End Sub

	''' <summary>
	''' These constructors resolve dataName to a data id on the server instead of taking a prepared
	''' WebServiceData, and only these forms let the caller choose the HTTP 1.0 client.
	''' </summary>
	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32, ByVal useHTTP10 As Boolean)
		CreateClass(wsUrl, proxy, dataName, userId, useHTTP10, "")
	End Sub

	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32, ByVal useHTTP10 As Boolean, ByRef [error] As String)
		CreateClass(wsUrl, proxy, dataName, userId, useHTTP10, [error])
	End Sub

	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32)
		CreateClass(wsUrl, proxy, dataName, userId, False, "")
	End Sub

	Public Sub New(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32, ByRef [error] As String)
		CreateClass(wsUrl, proxy, dataName, userId, False, [error])
	End Sub

	Public Sub New(ByVal wsUrl As String, ByVal dataName As String, ByVal userId As Int32)
		CreateClass(wsUrl, Nothing, dataName, userId, False, "")
	End Sub

	Public Sub New(ByVal wsUrl As String, ByVal dataName As String, ByVal userId As Int32, ByRef [error] As String)
		CreateClass(wsUrl, Nothing, dataName, userId, False, [error])
	End Sub

	''' <summary>
	''' Opens the COM back end with log level 0 and passes the result of the five-argument overload
	''' through.
	''' </summary>
	Public Function Open(ByVal dataPath As String, ByVal adminId As Int32, ByVal userId As Int32, ByRef [error] As String) As Boolean
		Return Open(dataPath, adminId, userId, 0, [error])
	End Function

	''' <summary>
	''' Replaces _com with a fresh COM object and opens it; dataPath is stored only on success, and
	''' on failure the function ends with its default False. The mode flag is not changed here.
	''' </summary>
	Public Function Open(ByVal dataPath As String, ByVal adminId As Int32, ByVal userId As Int32, ByVal logLevel As Int32, ByRef [error] As String) As Boolean
		_com = New COM
		If _com.Open(dataPath, adminId, userId, logLevel, [error]) Then
			Me.dataPath = dataPath
			Return True
		End If
	End Function

	''' <summary>
	''' The webservice Open overloads mirror the constructors but return CreateClass's result, so
	''' the caller can check the connection.
	''' </summary>
	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal wsData As WebServiceData) As Boolean
		Return CreateClass(wsUrl, proxy, wsData, "")
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal wsData As WebServiceData, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, proxy, wsData, [error])
	End Function

	Public Function Open(ByVal wsUrl As String, ByVal wsData As WebServiceData) As Boolean
		Return CreateClass(wsUrl, Nothing, wsData, "")
	End Function

	Public Function Open(ByVal wsUrl As String, ByVal wsData As WebServiceData, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, Nothing, wsData, [error])
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, proxy, New WebServiceData(0, 0), [error])
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy) As Boolean
		Return CreateClass(wsUrl, proxy, New WebServiceData(0, 0), "")
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, Nothing, New WebServiceData(0, 0), [error])
	End Function

	Public Function Open(ByVal wsUrl As String) As Boolean
		Return CreateClass(wsUrl, Nothing, New WebServiceData(0, 0), "")
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32, ByVal useHTTP10 As Boolean) As Boolean
		Return CreateClass(wsUrl, proxy, dataName, userId, useHTTP10, "")
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32, ByVal useHTTP10 As Boolean, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, proxy, dataName, userId, useHTTP10, [error])
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32) As Boolean
		Return CreateClass(wsUrl, proxy, dataName, userId, False, "")
	End Function

	Public Function Open(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, proxy, dataName, userId, False, [error])
	End Function

	Public Function Open(ByVal wsUrl As String, ByVal dataName As String, ByVal userId As Int32) As Boolean
		Return CreateClass(wsUrl, Nothing, dataName, userId, False, "")
	End Function

	Public Function Open(ByVal wsUrl As String, ByVal dataName As String, ByVal userId As Int32, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, Nothing, dataName, userId, False, [error])
	End Function

	''' <summary>
	''' Builds a default client with no proxy and without HTTP 1.0.
	''' </summary>
	Private Overloads Function openWebservice(ByVal url As String, ByRef [error] As String) As Boolean
		Return openWebservice(url, Nothing, False, [error])
	End Function

	''' <summary>
	''' Returns True only when the new client answers the test call with the sent tick value plus
	''' one; in every other case the function ends with its default False and the reason in error.
	''' </summary>
	Private Overloads Function openWebservice(ByVal url As String, ByRef proxy As Net.WebProxy, ByVal HTTP10 As Boolean, ByRef [error] As String) As Boolean
		Dim dt As System.Int64

		Try
			' Dropping the old client first means a failure before the new one is assigned leaves
			' _ws as Nothing, which triggers a lazy reopen on the next data call.
			_ws = Nothing

			' The HTTP 1.0 client is held in the same field, so all later calls go through it
			' unchanged.
			If HTTP10 Then
				_ws = New AldeNorHTTP10
				useHTTP10 = True
			Else
				_ws = New Global.BelmeDex.AldeNor.Library.DraviLor.AldeNor.Services.WebServices.AldeNor.AldeNor
			End If

			' A Nothing proxy leaves the client's own proxy setting untouched and keeps any
			' previously stored wsProxy.
			If proxy IsNot Nothing Then
				_ws.Proxy = proxy
				wsProxy = proxy
			End If

			' An empty URL keeps the client's built-in URL; a Nothing URL throws here and ends up
			' as the error text through the Catch.
			If url.Length > 0 Then
				_ws.Url = url
				wsUrl = url
			End If

			' Round-trip check: if today's ticks are X, the service must return X + 1; any other
			' value counts as a wrong server or a broken service.
			dt = Date.Today.Ticks
			If _ws.TestWebserviceV2(dt) = dt + 1 Then
				Return True
			Else
				[error] = "TestWebservice geeft niet de juiste waarde terug."
			End If
		Catch ex As System.Exception
			[error] = ex.Message
		End Try
	End Function

	''' <summary>
	''' Public entry that never asks for the HTTP 1.0 client.
	''' </summary>
	Public Function CreateClass(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal wsData As WebServiceData, ByRef [error] As String) As Boolean
		Return CreateClass(wsUrl, proxy, wsData, False, [error])
	End Function

	''' <summary>
	''' Stores wsData before connecting, so the data and user ids are in place even if the test call
	''' fails and a later method reopens lazily.
	''' </summary>
	Public Function CreateClass(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal wsData As WebServiceData, ByVal useHTTP10 As Boolean, ByRef [error] As String) As Boolean

		_wsData = wsData
		_connectedWebservice = True

		' client van webservice aanmaken
		Return openWebservice(wsUrl, proxy, useHTTP10, [error])
	End Function

	''' <summary>
	''' Connects first and only then asks the server for the id behind dataName; _wsData is replaced
	''' only when that lookup succeeds, otherwise it keeps its previous value.
	''' </summary>
	Private Function CreateClass(ByVal wsUrl As String, ByRef proxy As Net.WebProxy, ByVal dataName As String, ByVal userId As Int32, ByVal useHTTP10 As Boolean, ByRef [error] As String) As Boolean
		Dim dataId As Int32
		_connectedWebservice = True

		' proberen verbinding te maken met Webservice
		If openWebservice(wsUrl, proxy, useHTTP10, [error]) Then

			' databaseId en gebruiker opzoeken
			If _ws.GetDatabase(dataName, dataId) = True Then
				' aanmaken van wsData
				_wsData = New WebServiceData(dataId, userId)
				Return True
			Else
				[error] = "DataName is niet gedefinieerd!"
			End If
		Else
			' Wraps the message openWebservice left in error with the URL, data name and user id,
			' so one text tells which connection failed.
			[error] = String.Format("Cannot Connect webservice {0} voor {1} en user {2}: {3}", wsUrl, dataName, userId, [error])
		End If
	End Function

	''' <summary>
	''' The password, login and admin methods always call _com, whatever the mode, so they need the
	''' COM back end to be opened.
	''' </summary>
	Public Function ChangePassword(ByVal password As String, ByVal newPassword As String, ByVal byUser As Boolean, Optional ByRef [error] As String = "") As Integer
		Return _com.ChangePassword(password, newPassword, byUser, [error])
	End Function

	Public Function SetPassword(ByVal token As String, ByRef password As String, Optional ByRef [error] As String = "") As Integer
		Return _com.SetPassword(token, password, [error])
	End Function

	Public Function ResetPassword(ByVal userName As String, ByRef password As String, ByRef token As String, ByVal sendMail As Boolean, Optional ByRef [error] As String = "") As Integer
		Return _com.ResetPassword(userName, password, token, sendMail, [error])
	End Function

	Public Function Login(ByVal userName As String, ByVal passWord As String, Optional ByRef userId As Int32 = 0, Optional ByVal app As Int32 = 1, Optional ByRef [error] As String = "", Optional ByVal source As String = "") As Integer
		Return _com.Login(userName, passWord, userId, app, [error], source)
	End Function

	Public Function OpenAdmin(ByVal adminId As Int32) As Boolean
		Return OpenAdmin(adminId, "")
	End Function

	Public Function OpenAdmin(ByVal adminId As Int32, ByRef [error] As String) As Boolean
		Return _com.OpenAdmin(adminId, [error])
	End Function

	''' <summary>
	''' Both record factories hand this connection to the new record, so the record uses whichever
	''' mode this object is in.
	''' </summary>
	Public Function GetCOMRecord(ByVal tableName As String, Optional ByVal formName As String = "") As COMRecord
		Return New COMRecord(Me, tableName, formName)
	End Function

	Public Function GetRecord(ByVal tableName As String, Optional ByVal formName As String = "") As SWRecord
		Return New SWRecord(Me, tableName, formName)
	End Function

#Region " REGULIER "

	''' <summary>
	''' result receives the service's answer as text, "-2" after an unexpected exception and "-1"
	''' when the object is not in webservice mode; only a reply equal to the sent ticks plus one
	''' returns True.
	''' </summary>
	Public Function TestWebService(ByRef result As String, ByRef [error] As String) As Boolean
		Dim dt As System.Int64
		Dim answer As System.Int64
		Dim succeeded As Boolean

		If _connectedWebservice Then
			Dim NumberOfRetries As Integer
			' Only a WebException jumps to the loop test through Continue Do; every other path
			' reaches Exit Do. With the counter checked against 3, the call runs at most three
			' times, e.g. after the third WebException the counter is 3 and the loop ends.
			Do
				Try
					[error] = ""

					' Rebuilds a missing client from the stored settings; if that fails, error
					' keeps openWebservice's message and the loop ends.
					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [error]) Then
							Exit Do
						End If
					End If

					' Uses the current time rather than today's date, so each test sends a
					' different value.
					dt = System.DateTime.Now.Ticks
					answer = _ws.TestWebserviceV2(dt)
					If answer <> dt + 1 Then
						[error] = "return value is niet 1 hoger dan " + dt.ToString
					Else
						succeeded = True
					End If
					result = answer.ToString
				Catch ex As System.Net.WebException
					' Network-level failure: counted and retried with a cleared error text on the
					' next pass.
					[error] = ex.Message
					NumberOfRetries += 1
					Continue Do
				Catch ex As System.Web.Services.Protocols.SoapException
					[error] = ex.Message
				Catch ex As System.Exception
					' Unexpected failures other than SOAP faults set result to "-2" so callers can
					' tell them apart from a wrong answer.
					result = "-2"
					[error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			result = "-1"
			[error] = "Geen webservice aanwezig!"
		End If
		Return succeeded
	End Function

	''' <summary>
	''' Only works in webservice mode and uses _ws directly, with no lazy reopen or retry; xmlDoc
	''' must already be an instance because LoadXml fills it in place, and error is never set.
	''' </summary>
	Public Function GetDataBases(ByRef xmlDoc As System.Xml.XmlDocument, Optional ByRef [error] As String = "") As Boolean
		Dim xmlString As String = ""

		If _connectedWebservice Then
			If _ws.GetDatabases(xmlString) Then
				xmlDoc.LoadXml(xmlString)
				Return True
			End If
		End If
	End Function

	''' <summary>
	''' step marks how far the attempt got, so an error such as "GetDataDB (WebException) 4: ..."
	''' shows that the failure came from the server call rather than from reopening the client.
	''' </summary>
	Public Function GetDataDB(ByRef dataSet As DataSet, ByVal sql() As String, ByVal fromTableName() As String, Optional ByRef [error] As String = "") As Boolean
		Dim [step] As Int64
		Dim myTimer As System.Diagnostics.Stopwatch

		Try
			myTimer = New System.Diagnostics.Stopwatch
			myTimer.Start()

		Finally
			' leeg
		End Try

		If _connectedWebservice Then
			Dim NumberOfRetries As Integer

			Do
				Try
					[error] = ""
					' step restarts at 1 on each retry pass, so the message always reports the
					' stage of the last attempt.
					[step] = 1

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [error]) Then
							[error] = String.Format("GetDataDB {0}: {1}", [step], [error])
							Exit Do
						End If
					End If

					[step] = 2
					_wsData.DataId = _wsData.DataId

					[step] = 3
					_wsData.UserId = _wsData.UserId

					[step] = 4
					' Sends all statements in one call; each sql entry is paired with the
					' fromTableName entry at the same index.
					Return _ws.GetDataDBSet(dataSet, sql, fromTableName, [error], _wsData.DataId, _wsData.UserId)

				Catch ex As System.Net.WebException
					' Same retry rule as TestWebService: a WebException loops again, up to three
					' attempts in all, and only the last message is kept.
					[error] = String.Format("GetDataDB (WebException) {0}: {1}", [step], ex.Message)

					NumberOfRetries += 1
					Continue Do

				Catch ex As System.Web.Services.Protocols.SoapException
					[error] = String.Format("GetDataDB (SoapException) {0}: {1}", [step], ex.Message)

				Catch ex As System.Exception
					[error] = String.Format("GetDataDB (Exception) {0}: {1}", [step], ex.Message)
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			Return _com.GetDataDB(dataSet, sql, fromTableName, [error])
		End If

		Try
			myTimer.Stop()
		Finally
			' leeg
		End Try

	End Function

	''' <summary>
	''' Single-query form that reuses the array overload on the webservice path and reads the table
	''' back out of the returned DataSet by name.
	''' </summary>
	Public Function GetDataDB(ByRef dataTable As DataTable, ByVal sql As String, ByVal fromTableName As String, Optional ByRef [error] As String = "") As Boolean
		Dim myTimer As New System.Diagnostics.Stopwatch

		myTimer.Start()

		If _connectedWebservice Then
			Dim dataSet As DataSet

			Dim sqls(0) As String
			Dim tables(0) As String

			dataSet = Nothing

			sqls(0) = sql
			' An empty table name becomes "X" so the result table still has a name to look up; a
			' Nothing name throws here.
			If fromTableName.Length = 0 Then
				fromTableName = "X"
			End If
			tables(0) = fromTableName
			Dim result As Boolean = GetDataDB(dataSet, sqls, tables, [error])

			If result Then
				' The table is taken by the same name it was requested under and then removed from
				' its DataSet, since an ADO.NET DataTable that still belongs to one DataSet cannot
				' be added to another.
				dataTable = dataSet.Tables(fromTableName)
				dataTable.TableName = fromTableName
				dataSet.Tables.Remove(fromTableName)
			End If

			myTimer.Stop()

			Return result

		Else
			' The COM branch applies the same "X" default so both modes name the table the same
			' way.
			If fromTableName.Length = 0 Then
				fromTableName = "X"
			End If

			Dim result As Boolean = _com.GetDataDB(dataTable, sql, fromTableName, [error])

			myTimer.Stop()

			Return result
		End If
	End Function

	''' <summary>
	''' Returns the first row of the query; zero rows give False with a "no records" error, and
	''' exceptions from the lookup become the error text.
	''' </summary>
	Public Function GetDataDB(ByRef dataRow As DataRow, ByVal sql As String, Optional ByVal fromTableName As String = "", Optional ByRef [error] As String = "") As Boolean
		Dim dataTable As DataTable

		dataTable = Nothing

		Try
			If GetDataDB(dataTable, sql, fromTableName, [error]) Then
				If dataTable.Rows.Count > 0 Then
					dataRow = dataTable.Rows(0)
					Return True
				Else
					[error] = "GetDataDB: Geen records gevonden!"
				End If
			End If
		Catch ex As System.Exception
			[error] = ex.Message
		Finally
		End Try
	End Function

	''' <summary>
	''' Unlike most methods, a failed lazy reopen here returns False at once instead of leaving the
	''' loop.
	''' </summary>
	Public Function GetDataDD(ByRef dataTable As DataTable, ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True, Optional ByRef [error] As String = "") As Boolean
		If _connectedWebservice Then
			Dim NumberOfRetries As Integer

			Do
				Try
					[error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [error]) Then
							Return False
						End If
					End If

					' filterOnAdmin is passed through unchanged; how it limits the query is
					' decided by the service or COM object.
					Return _ws.GetDataDD(dataTable, sql, filterOnAdmin, [error], _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[error] = ex.Message

					NumberOfRetries += 1
					Continue Do
				Catch ex As System.Web.Services.Protocols.SoapException
					[error] = ex.Message
				Catch ex As System.Exception
					[error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			Return _com.GetDataDD(dataTable, sql, filterOnAdmin, [error])
		End If
	End Function

	''' <summary>
	''' First-row helper; an empty result returns False without setting an error message.
	''' </summary>
	Public Function GetDataDD(ByRef dataRow As DataRow, ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True, Optional ByRef [error] As String = "") As Boolean
		Dim dataTable As DataTable

		dataTable = Nothing

		If GetDataDD(dataTable, sql, filterOnAdmin, [error]) Then
			If dataTable.Rows.Count > 0 Then
				dataRow = dataTable.Rows(0)
				Return True
			End If
		End If
	End Function

	''' <summary>
	''' Fetches the first row and reads the column valueName as text; a missing column or a DBNull
	''' value makes CStr or the lookup throw, which is swallowed and gives False.
	''' </summary>
	Public Function GetDataDDValue(ByVal sql As String, ByVal valueName As String, ByRef value As String, Optional ByVal filterOnAdmin As Boolean = True, Optional ByRef [error] As String = "") As Boolean
		Dim dataRow As DataRow

		dataRow = Nothing

		If GetDataDD(dataRow, sql, filterOnAdmin, [error]) Then
			Try
				value = CStr(dataRow(valueName))
				Return True
			Catch
			End Try
		End If
	End Function

	''' <summary>
	''' The outer Try turns anything that escapes the retry loop, including COM failures, into a
	''' "ConnectTo.GetDataSys. Error:" message.
	''' </summary>
	Public Function GetDataSys(ByRef dataTable As DataTable, ByVal sql As String, Optional ByRef [error] As String = "") As Boolean
		Try
			If _connectedWebservice Then
				Dim NumberOfRetries As Integer
				Do
					Try
						[error] = ""

						If _ws Is Nothing Then
							If Not openWebservice(wsUrl, wsProxy, useHTTP10, [error]) Then
								Exit Do
							End If
						End If
						Return _ws.GetDataSys(dataTable, sql, [error], _wsData.DataId, _wsData.UserId)
					Catch ex As System.Net.WebException
						[error] = ex.Message

						NumberOfRetries += 1
						' After the third WebException the code falls through to the loop test
						' with the counter at 3, which ends the loop; SOAP and other errors leave
						' at once.
						If NumberOfRetries < 3 Then
							Continue Do
						End If
					Catch ex As System.Web.Services.Protocols.SoapException
						[error] = ex.Message
						Exit Do
					Catch ex As System.Exception
						[error] = ex.Message
						Exit Do
					End Try
				Loop While NumberOfRetries < 3

			Else
				Return _com.GetDataSys(dataTable, sql, [error])
			End If
		Catch ex As System.Exception
			[error] = String.Format("ConnectTo.GetDataSys. Error: {0}", ex.Message)
		End Try
	End Function

	''' <summary>
	''' First-row helper for system queries; zero rows set a "no records" error.
	''' </summary>
	Public Function GetDataSys(ByRef dataRow As DataRow, ByVal sql As String, Optional ByRef [error] As String = "") As Boolean
		Dim dataTable As DataTable

		dataTable = Nothing

		If GetDataSys(dataTable, sql, [error]) Then
			If dataTable.Rows.Count > 0 Then
				dataRow = dataTable.Rows(0)
				Return True
			Else
				[error] = "Geen records gevonden!"
			End If
		End If
	End Function

	''' <summary>
	''' The error text lives in a local only, so callers of the Execute methods see just True or
	''' False.
	''' </summary>
	Public Function ExecuteDB(ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True) As Boolean
		Dim myTimer As New System.Diagnostics.Stopwatch

		myTimer.Start()

		If _connectedWebservice Then
			Dim [Error] As String
			Dim NumberOfRetries As Int32

			Do
				Try
					[Error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
							Exit Do
						End If
					End If

					' Runs the statement with the connection's data and user ids; the Boolean
					' comes straight from the service.
					Return _ws.ExecuteDB(sql, filterOnAdmin, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[Error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[Error] = ex.Message
					Exit Do
				Catch ex As System.Exception
					[Error] = ex.Message
					Exit Do
				End Try
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.ExecuteDB(sql, filterOnAdmin)
		End If

		myTimer.Stop()
	End Function

	''' <summary>
	''' Same retry and reopen pattern as ExecuteDB, calling ExecuteUserDD on the service or the COM
	''' object.
	''' </summary>
	Public Function ExecuteUserDD(ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True) As Boolean
		Dim [Error] As String
		Dim NumberOfRetries As Int32

		If _connectedWebservice Then
			Do
				Try
					[Error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
							Exit Do
						End If
					End If

					Return _ws.ExecuteUserDD(sql, filterOnAdmin, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[Error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[Error] = ex.Message
				Catch ex As System.Exception
					[Error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.ExecuteUserDD(sql, filterOnAdmin)
		End If
	End Function

	''' <summary>
	''' Same pattern again for ExecuteDD; failures are reported only as False.
	''' </summary>
	Public Function ExecuteDD(ByVal sql As String, Optional ByVal filterOnAdmin As Boolean = True) As Boolean
		Dim [Error] As String
		Dim NumberOfRetries As Int32

		If _connectedWebservice Then
			Do
				Try
					[Error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
							Exit Do
						End If
					End If

					Return _ws.ExecuteDD(sql, filterOnAdmin, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[Error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[Error] = ex.Message
				Catch ex As System.Exception
					[Error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.ExecuteDD(sql, filterOnAdmin)
		End If
	End Function

	''' <summary>
	''' Runs a stored query by name with an optional filter; error carries the message of the last
	''' failed attempt.
	''' </summary>
	Public Function GetDataFromQuery(ByRef dataTable As DataTable, ByVal queryName As String, Optional ByVal filter As String = "", Optional ByRef [error] As String = "") As Boolean
		Dim NumberOfRetries As Int32

		If _connectedWebservice Then
			Do
				Try
					[error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [error]) Then
							Exit Do
						End If
					End If

					Return _ws.GetDataFromQuery(dataTable, queryName, filter, [error], _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[error] = ex.Message
				Catch ex As System.Exception
					[error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.GetDataFromQuery(dataTable, queryName, filter, [error])
		End If
	End Function

	''' <summary>
	''' Builds the query from the table name and id; e.g. tableName "T" and id 12 give "SELECT *
	''' FROM T WHERE KEYID = 12", and the result table is named "T".
	''' </summary>
	Public Function LoadData(ByRef dataTable As DataTable, ByVal tableName As String, Optional ByVal id As Integer = 0) As Boolean
		Dim dataRow As DataRow
		Const sqlMetId As String = "SELECT * FROM {0} WHERE KEYID = {1}"
		Const sqlExistent As String = "SELECT * FROM {0} WHERE KEYID IS NULL"

		If id <> 0 Then
			If GetDataDB(dataTable, String.Format(sqlMetId, tableName, id), tableName) Then
				Return True
			End If
		Else
			' For id 0 the KEYID IS NULL query supplies the table's columns, and one new blank row
			' from that schema is appended so the caller can fill in a new record.
			If GetDataDB(dataTable, String.Format(sqlExistent, tableName), tableName) Then
				dataRow = dataTable.NewRow
				dataTable.Rows.Add(dataRow)
				Return True
			End If
		End If
	End Function

	''' <summary>
	''' Unlike LoadData, loading goes through the service or COM LoadData with a form name, so the
	''' back end decides how the row is read.
	''' </summary>
	Public Function EditData(ByRef dataTable As DataTable, ByVal tableName As String, ByVal id As Integer, Optional ByVal formName As String = "") As Boolean
		Dim [Error] As String
		Dim NumberOfRetries As Int32

		If _connectedWebservice Then
			Do
				Try
					[Error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
							Exit Do
						End If
					End If

					Return _ws.LoadData(dataTable, tableName, id, formName, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[Error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[Error] = ex.Message
				Catch ex As System.Exception
					[Error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.LoadData(dataTable, tableName, id, formName, "")
		End If
	End Function

	''' <summary>
	''' Asks the back end's LoadData with id 0; the webservice call passes it as a Long literal.
	''' </summary>
	Public Function NewData(ByRef dataTable As DataTable, ByVal tableName As String, Optional ByVal formName As String = "") As Boolean
		Dim [Error] As String
		Dim NumberOfRetries As Int32

		If _connectedWebservice Then
			Do
				Try
					[Error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
							Exit Do
						End If
					End If

					Return _ws.LoadData(dataTable, tableName, 0L, formName, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[Error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[Error] = ex.Message
				Catch ex As System.Exception
					[Error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.LoadData(dataTable, tableName, 0, formName, "")
		End If
	End Function

	''' <summary>
	''' resultValue carries both the back end's result text and any error message; in the COM branch
	''' keyId goes through CInt, so a value outside the Int32 range raises an OverflowException that
	''' this method does not catch.
	''' </summary>
	Public Function DeleteData(ByVal tableName As String, ByVal keyId As Long, ByVal formName As String, ByRef resultValue As String) As Boolean
		Dim NumberOfRetries As Integer

		If _connectedWebservice Then
			Do
				Try
					resultValue = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, resultValue) Then
							Exit Do
						End If
					End If

					Return _ws.DeleteData(tableName, keyId, formName, resultValue, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					resultValue = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					resultValue = ex.Message
				Catch ex As System.Exception
					resultValue = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.DeleteData(tableName, CInt(keyId), formName, resultValue)
		End If
	End Function

	''' <summary>
	''' Sends the whole table to the back end to store; resultValue doubles as the error channel, as
	''' in DeleteData.
	''' </summary>
	Public Function SaveData(ByRef dataTable As DataTable, ByVal tableName As String, ByVal formName As String, ByRef resultValue As String) As Boolean
		Dim NumberOfRetries As Integer

		If _connectedWebservice Then
			Do
				Try
					resultValue = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, resultValue) Then
							Exit Do
						End If
					End If

					Return _ws.SaveData(dataTable, tableName, formName, resultValue, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					resultValue = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					resultValue = ex.Message
				Catch ex As System.Exception
					resultValue = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' COM-gedeelte
			Return _com.SaveData(dataTable, tableName, formName, resultValue)
		End If
	End Function

	''' <summary>
	''' The Win wrappers always use app 1 and pass 1 for view, 2 for edit and 4 for add as the
	''' authorization value.
	''' </summary>
	Public Function HasWinViewAuthorization(ByVal formName As String) As Boolean
		Return HasWinAuthorization(1, formName)
	End Function

	Public Function HasWinViewAuthorization(ByVal formName As String, ByVal fieldName As String) As Boolean
		Return HasWinAuthorization(1, formName, fieldName)
	End Function

	Public Function HasWinEditAuthorization(ByVal formName As String) As Boolean
		Return HasWinAuthorization(2, formName)
	End Function

	Public Function HasWinEditAuthorization(ByVal formName As String, ByVal fieldName As String) As Boolean
		Return HasWinAuthorization(2, formName, fieldName)
	End Function

	Public Function HasWinAddAuthorization(ByVal formName As String) As Boolean
		Return HasWinAuthorization(4, formName)
	End Function

	''' <summary>
	''' Checks a form without a field; the empty field name is added further down.
	''' </summary>
	Public Function HasWinAuthorization(ByVal authorization As Int32, ByVal formName As String) As Boolean
		Return HasAuthorization(authorization, 1, formName)
	End Function

	Public Function HasWinAuthorization(ByVal authorization As Int32, ByVal formName As String, ByVal fieldName As String) As Boolean
		Return HasAuthorization(authorization, 1, formName, fieldName)
	End Function

	Public Function HasAuthorization(ByVal authorization As Int32, ByVal app As Int32, ByVal formName As String) As Boolean
		Return HasAuthorization(authorization, app, formName, "")
	End Function

	''' <summary>
	''' Gets the stored authorization value for app, form and field, and tests it against the
	''' requested value with the BitWiseAnd extension.
	''' </summary>
	Public Function HasAuthorization(ByVal authorization As Int32, ByVal app As Int32, ByVal formName As String, ByVal fieldName As String) As Boolean
		Return GetAuthorization(app, formName, fieldName).BitWiseAnd(authorization)
	End Function

	Public Function GetAuthorization(ByVal app As Int32, ByVal formName As String) As Int32
		Return GetAuthorization(app, formName, "")
	End Function

	''' <summary>
	''' Fetches several authorization values at once; formName and fieldName are read pairwise by
	''' index, so fieldName needs at least as many entries as formName.
	''' </summary>
	Public Function GetAuthorizations(ByRef results() As Int32, ByVal app As Int32, ByVal formName() As String, ByVal fieldName() As String) As Boolean
		Dim [Error] As String
		Dim NumberOfRetries As Int32
		Dim b As Boolean

		If _connectedWebservice Then
			Do
				Try
					[Error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
							Exit Do
						End If
					End If

					' b stays False if every attempt fails, so the caller gets False and results
					' keeps whatever the service left in it.
					b = _ws.GetAuthorizations(results, app, formName, fieldName, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[Error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[Error] = ex.Message
				Catch ex As System.Exception
					[Error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			' The COM branch asks for one value per form and fills results in the same order.
			For i As Int32 = 1 To formName.Count
				' ReDim results(i) sets the upper bound to i, giving i + 1 slots; e.g. with two
				' forms and results Nothing, i = 1 creates two slots and i = 2 finds enough room,
				' so results can end up one slot longer than formName.
				If results Is Nothing OrElse results.Count() < i Then
					ReDim Preserve results(i)
				End If
				results(i - 1) = _com.GetAuthorization(app, formName(i - 1), fieldName(i - 1))
			Next
			b = True
		End If
		Return b
	End Function

	''' <summary>
	''' Returns 0 when the webservice cannot be reached or throws, because i starts at 0 and is only
	''' set by a successful call.
	''' </summary>
	Public Function GetAuthorization(ByVal app As Int32, ByVal formName As String, ByVal fieldName As String) As Int32
		Dim [Error] As String
		Dim NumberOfRetries As Int32
		Dim i As Int32 = Nothing

		If _connectedWebservice Then
			Do
				Try
					[Error] = ""

					If _ws Is Nothing Then
						If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
							Exit Do
						End If
					End If

					i = _ws.GetAuthorization(app, formName, fieldName, _wsData.DataId, _wsData.UserId)
				Catch ex As System.Net.WebException
					[Error] = ex.Message

					NumberOfRetries += 1
					If NumberOfRetries < 3 Then
						Continue Do
					End If
				Catch ex As System.Web.Services.Protocols.SoapException
					[Error] = ex.Message
				Catch ex As System.Exception
					[Error] = ex.Message
				End Try
				Exit Do
			Loop While NumberOfRetries < 3
		Else
			i = _com.GetAuthorization(app, formName, fieldName)
		End If
		Return i
	End Function

	''' <summary>
	''' The webservice side receives the requested width and height; the COM branch ignores
	''' dimension and returns the stored document through DownloadDocument.
	''' </summary>
	Public Function DownloadDocumentImage(ByVal documentId As Int32, ByVal dimension As System.Drawing.Size, ByRef f As Byte(), ByRef [Error] As String) As Boolean
		Dim NumberOfRetries As Int32

		Try
			If _connectedWebservice Then
				Do
					Try
						[Error] = ""

						If _ws Is Nothing Then
							If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
								Exit Do
							End If
						End If

						Return _ws.DownloadDocumentImage(documentId, dimension.Width, dimension.Height, f, [Error], _wsData.DataId, _wsData.UserId)
					Catch ex As System.Net.WebException
						[Error] = ex.Message

						NumberOfRetries += 1
						If NumberOfRetries < 3 Then
							Continue Do
						End If
					Catch ex As System.Web.Services.Protocols.SoapException
						[Error] = ex.Message
						Exit Do
					Catch ex As System.Exception
						[Error] = ex.Message
						Exit Do
					End Try
				Loop While NumberOfRetries < 3
			Else
				Return DownloadDocument(documentId, f, "", [Error])
			End If
		Catch ex As System.Exception
			[Error] = ex.Message.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Same split as DownloadDocumentImage: the service gets the size, while the COM branch reads
	''' the whole file through DownloadFile.
	''' </summary>
	Public Function DownloadImage(ByVal fileName As String, ByVal dimension As System.Drawing.Size, ByRef f As Byte(), ByRef [Error] As String) As Boolean
		Dim NumberOfRetries As Int32

		Try
			If _connectedWebservice Then
				Do
					Try
						[Error] = ""

						If _ws Is Nothing Then
							If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
								Exit Do
							End If
						End If

						Return _ws.DownloadImage(fileName, dimension.Width, dimension.Height, f, [Error], _wsData.DataId, _wsData.UserId)
					Catch ex As System.Net.WebException
						[Error] = ex.Message

						NumberOfRetries += 1
						If NumberOfRetries < 3 Then
							Continue Do
						End If
					Catch ex As System.Web.Services.Protocols.SoapException
						[Error] = ex.Message
						Exit Do
					Catch ex As System.Exception
						[Error] = ex.Message
						Exit Do
					End Try
				Loop While NumberOfRetries < 3
			Else
				Return DownloadFile(fileName, f, [Error])
			End If
		Catch ex As System.Exception
			[Error] = ex.Message.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' fileName is an output here: it receives the document's name and extension in the COM branch
	''' and is filled by the service otherwise.
	''' </summary>
	Public Function DownloadDocument(ByVal documentId As Int32, ByRef f As Byte(), Optional ByRef fileName As String = "", Optional ByRef [error] As String = "") As Boolean
		Dim NumberOfRetries As Int32
		Dim dir As String = ""

		Try
			If _connectedWebservice Then
				Do
					Try
						[error] = ""

						If _ws Is Nothing Then
							If Not openWebservice(wsUrl, wsProxy, useHTTP10, [error]) Then
								Exit Do
							End If
						End If

						Return _ws.DownloadDocument(documentId, f, fileName, [error], _wsData.DataId, _wsData.UserId)
					Catch ex As System.Net.WebException
						[error] = ex.Message

						NumberOfRetries += 1
						If NumberOfRetries < 3 Then
							Continue Do
						End If
					Catch ex As System.Web.Services.Protocols.SoapException
						[error] = ex.Message
						Exit Do
					Catch ex As System.Exception
						[error] = ex.Message
						Exit Do
					End Try
				Loop While NumberOfRetries < 3
			Else
				' The COM branch only serves documents when the DOCUMENTS/UseDocuments ini setting
				' reads "1"; any other value ends with the default False and no error.
				If _com.GetDataIni("DOCUMENTS", "UseDocuments", "xxxyyy", False) = "1" Then
					Dim d As Document
					d = _com.CreateDocument()
					' Loads the document's property record by id; if that fails, or the stored
					' server path is empty, the method returns False without an error text.
					If d.LoadFromPropertyRecord(documentId) Then
						dir = d.LinkOnServer
						Dim unzip As Boolean = d.CompressedOnServer
						' The file name is set from the record before the content is read, so it
						' is filled even when reading fails afterwards.
						fileName = String.Concat(d.Name, ".", d.FileExtension)

						If dir.Length > 0 Then
							' Compressed documents are unpacked into memory and never written to
							' disk; if Unzip fails, its message stays in error and the method
							' returns False.
							If unzip Then
								Dim m As New System.IO.MemoryStream
								If Global.BelmeDex.Shared.Library.PkZip.Unzip(dir, m, 0, [error]) Then
									' Unzip leaves the stream positioned at its end, so it is
									' rewound before reading, otherwise ReadBytes would return
									' nothing.
									m.Position = 0
									Dim br As New System.IO.BinaryReader(m)
									f = br.ReadBytes(CInt(m.Length))
									br.Close()

									m.Close()
									m.Dispose()

									Return True
								End If
							Else
								' Uncompressed documents are read straight from the stored path;
								' the Finally closes the stream even if reading throws.
								Dim fi As New System.IO.FileInfo(dir)
								Dim fs As New System.IO.FileStream(dir, IO.FileMode.Open, IO.FileAccess.Read)
								Try
									Dim br As New System.IO.BinaryReader(fs)

									f = br.ReadBytes(CInt(fs.Length))
									br.Close()
								Finally
									fs.Close()
									fs.Dispose()
								End Try

								Return True
							End If
						End If
					End If
				End If
			End If
		Catch ex As System.Exception
			[error] = ex.Message.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' In the COM branch fileName is a local path read completely into f; a missing file throws
	''' from FileInfo.Length and becomes the error text.
	''' </summary>
	Public Function DownloadFile(ByVal fileName As String, ByRef f As Byte(), ByRef [Error] As String) As Boolean
		Dim NumberOfRetries As Int32

		Try
			If _connectedWebservice Then
				Do
					Try
						[Error] = ""

						If _ws Is Nothing Then
							If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
								Exit Do
							End If
						End If

						Return _ws.DownloadFile(fileName, f, [Error], _wsData.DataId, _wsData.UserId)
					Catch ex As System.Net.WebException
						[Error] = ex.Message

						NumberOfRetries += 1
						If NumberOfRetries < 3 Then
							Continue Do
						End If
					Catch ex As System.Web.Services.Protocols.SoapException
						[Error] = ex.Message
						Exit Do
					Catch ex As System.Exception
						[Error] = ex.Message
						Exit Do
					End Try
				Loop While NumberOfRetries < 3
			Else
				Dim fi As New System.IO.FileInfo(fileName)

				Dim fileLenth As Long = fi.Length

				Dim fileMBytes As Double = fi.Length / 1000000

				Dim fs As New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
				Try
					Dim br As New System.IO.BinaryReader(fs)

					' The length goes through CInt, so the file must fit in an Int32 byte count.
					f = br.ReadBytes(CInt(fileLenth))
					br.Close()
				Finally
					fs.Close()
					fs.Dispose()
				End Try

				Return True
			End If
		Catch ex As System.Exception
			[Error] = ex.Message.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Writes f to map under a new random name that keeps the extension, returns that path in
	''' savedAs, and creates map first when needed.
	''' </summary>
	Private Function saveFile(ByVal f() As Byte, ByVal map As String, ByVal fileName As String, ByRef savedAs As String, Optional ByRef [error] As String = "") As Boolean
		Dim fs As System.IO.FileStream = Nothing

		Dim ms As New IO.MemoryStream(f)

		' The seed is only the current millisecond, 0 to 999, so two calls can draw the same
		' names; the CreateNew loop below resolves such clashes.
		Dim rnd As New Random(System.DateTime.Now.Millisecond)
		IO.Directory.CreateDirectory(map)
		Do
			' ToString("D10") pads the number to ten digits, e.g. 4711 becomes "0000004711",
			' followed by a dot and the last "." token of the original name.
			savedAs = map.EndWithSlash + rnd.Next(1, 999999999).ToString("D10") + "." + fileName.GetLastToken("."c)
			Try
				fs = New IO.FileStream(savedAs, IO.FileMode.CreateNew)
			Catch When IO.File.Exists(savedAs)
				Continue Do
			End Try
			Exit Do
		Loop
		ms.WriteTo(fs)
		ms.Close()
		fs.Close()
		fs.Dispose()
		Return True
	End Function

	''' <summary>
	''' documentId is only set by the webservice or on the COM path that registers a document; the
	''' plain folder save leaves it unchanged and returns only savedAs.
	''' </summary>
	Public Function UploadDocument(ByVal f() As Byte, ByVal fileName As String, ByRef documentId As Int32, ByRef savedAs As String, Optional ByRef [error] As String = "") As Boolean
		Dim NumberOfRetries As Int32

		Try
			If _connectedWebservice Then
				Do
					Try
						[error] = ""

						If _ws Is Nothing Then
							If Not openWebservice(wsUrl, wsProxy, useHTTP10, [error]) Then
								Exit Do
							End If
						End If

						Return _ws.UploadDocument(f, fileName, documentId, savedAs, [error], _wsData.DataId, _wsData.UserId)
					Catch ex As System.Net.WebException
						[error] = ex.Message

						NumberOfRetries += 1
						If NumberOfRetries < 3 Then
							Continue Do
						End If
					Catch ex As System.Web.Services.Protocols.SoapException
						[error] = ex.Message
						Exit Do
					Catch ex As System.Exception
						[error] = ex.Message
						Exit Do
					End Try
				Loop While NumberOfRetries < 3
			Else
				' With documents enabled, the bytes are first saved under Temp, then registered as
				' a document whose name comes from the last "\" token of fileName.
				If _com.GetDataIni("DOCUMENTS", "UseDocuments", "xxxyyy", False) = "1" Then
					Dim map As String = dataPath.EndWithSlash + "Temp"
					If saveFile(f, map, fileName, savedAs, [error]) Then
						Dim d As Document = _com.CreateDocument()
						If d.Create(savedAs, fileName.GetLastToken("\"c), fileName.GetLastToken("\"c), True) AndAlso d.Save Then
							Dim prop As COMRecord
							prop = Nothing
							' The property record gets the original file name in FLU003 and the
							' current time in FLU004, and its KEYID after saving becomes the
							' returned documentId.
							If d.CreatePropertiesRecord AndAlso d.GetPropertiesRecord(prop) Then
								prop.SetField("FLU003", fileName, "")
								prop.SetField("FLU004", Date.Now, "")
								prop.Save("")
								documentId = CInt(prop.GetField("KEYID"))
								Return True
							End If
						End If
					End If
				Else
					' Without document handling, the file is saved into a per-admin folder under
					' Documents, named after the current admin id from _com.
					Dim map As String = dataPath.EndWithSlash + "Documents\" + _com.GetAdmin.ToString
					Return saveFile(f, map, fileName, savedAs, [error])
				End If
				' Reached when documents are enabled but saving, creating or registering the
				' document failed.
				Return False
			End If
		Catch ex As System.Exception
			[error] = ex.Message.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' In the COM branch the saved path is returned through the [Error] parameter on success, so
	''' callers must read it as the path, not as an error.
	''' </summary>
	Public Function UploadFile(ByVal f() As Byte, ByVal fileName As String, ByRef [Error] As String) As Boolean
		Dim NumberOfRetries As Int32

		Dim fs As System.IO.FileStream = Nothing

		Try
			If _connectedWebservice Then
				Do
					Try
						[Error] = ""

						If _ws Is Nothing Then
							If Not openWebservice(wsUrl, wsProxy, useHTTP10, [Error]) Then
								Exit Do
							End If
						End If

						Return _ws.UploadFile(f, fileName, [Error], _wsData.DataId, _wsData.UserId)
					Catch ex As System.Net.WebException
						[Error] = ex.Message

						NumberOfRetries += 1
						If NumberOfRetries < 3 Then
							Continue Do
						End If
					Catch ex As System.Web.Services.Protocols.SoapException
						[Error] = ex.Message
						Exit Do
					Catch ex As System.Exception
						[Error] = ex.Message
						Exit Do
					End Try
				Loop While NumberOfRetries < 3
			Else
				Dim ms As New IO.MemoryStream(f)

				Dim op As String = ""
				Dim rnd As New Random(System.DateTime.Now.Millisecond)
				IO.Directory.CreateDirectory(dataPath.EndWithSlash + "Documents\" + _com.GetAdmin.ToString)
				Do
					' Same naming scheme as saveFile: a zero-padded random ten-digit name with the
					' original extension, retried only while the name is taken.
					op = dataPath.EndWithSlash + "Documents\" + _com.GetAdmin.ToString + "\" + rnd.Next(1, 999999999).ToString("D10") + "." + fileName.GetLastToken("."c)
					Try
						fs = New IO.FileStream(op, IO.FileMode.CreateNew)
					Catch When IO.File.Exists(op)
						Continue Do
					End Try
					Exit Do
				Loop
				ms.WriteTo(fs)
				ms.Close()
				fs.Close()
				fs.Dispose()
				[Error] = op
				Return True
			End If
		Catch ex As System.Exception
			[Error] = ex.Message.ToString
			Return False
		End Try
	End Function

#End Region

#Region " PROPERTIES "
	''' <summary>
	''' Gives direct access to the COM back end; it is Nothing for objects set up only for the
	''' webservice.
	''' </summary>
	Public ReadOnly Property COM As COM
		Get
			Return _com
		End Get
	End Property
#End Region

End Class
