' Keeps one shared ClearQuest application object and the steps that tie a Project plan to a
' ClearQuest database. Connect and disconnect set and clear cqint_app. Linking opens a session on
' the proxy and queries the record types enabled for the user in the AMWorkActivitySchedule
' package. It then has the user pick task custom fields, renames them, fills the record-type
' field's value list and records the link data on the proxy. Updating record types reruns the
' query and rebuilds that list, or falls back to linking when the project holds no link data.
' Other helpers open the ClearQuest record browser for import and read one entity field as text.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Module ClearQuestInterface

	' Our interface with ClearQuest:

	Public cqint_app As CCINTSVRLib.CQApplication

	' ClearQuest Field Types
	' ----------------------
	' These types were taken from CQADT336.H.
	Public Const DTYPE_STRING As Integer = 1
	Public Const DTYPE_INT As Integer = 3
	Public Const DTYPE_DATE_TIME As Integer = 4
	Public Const DTYPE_PERCENTAGE As Integer = 5
	Public Const DTYPE_CURRENCY As Integer = 1
	Public Const DTYPE_SPECIAL As Integer = 20

	''' <summary>
	''' Stored on the proxy as its FileFormatVersion when a link is first recorded in
	''' LinkToClearQuest.
	''' </summary>
	Public Const CURRENT_FILE_FORMAT_VERSION As Integer = 2

	''' <summary>
	''' An already running ClearQuest is reused before a new one is launched. The result is cached
	''' in cqint_app, so later calls return the same object. If both attempts fail, the user is
	''' told and Nothing is returned.
	''' </summary>
	Public Function ConnectToClearQuestServer() As CCINTSVRLib.CQApplication
		If cqint_app Is Nothing Then
			' Errors from GetObject and from creating the object leave cqint_app as Nothing
			' instead of raising, which the checks below rely on.
			On Error Resume Next
			' With no path argument, GetObject attaches to an instance that is already running; if
			' none exists the error is skipped and cqint_app stays Nothing.
			cqint_app = CType(GetObject(, "ClearQuest.Application2"), CCINTSVRLib.CQApplication)
			If cqint_app Is Nothing Then
				' Now try launching the application:
				cqint_app = New CCINTSVRLib.CQApplicationClass
				If cqint_app Is Nothing Then
					MsgBox(I18N.ResString("errUnableToConnect"), MsgBoxStyle.Critical, I18N.ResString("strAppName"))
				End If
			End If
			On Error GoTo 0
		End If
		ConnectToClearQuestServer = cqint_app
	End Function

	''' <summary>
	''' Every open session is logged off, with errors ignored. cqint_app is cleared even if a
	''' logoff fails, so the next connect starts from scratch.
	''' </summary>
	Public Function DisconnectFromClearQuestServer()
		Dim oSession As CCINTSVRLib.CQSession
		On Error Resume Next
		If Not cqint_app Is Nothing Then

			If cqint_app.Sessions.Count > 0 Then
				For Each oSession In cqint_app.Sessions
					On Error Resume Next
					oSession.Logoff()
					On Error GoTo 0
				Next
			End If

		End If
		cqint_app = Nothing
	End Function

	Function LinkToClearQuest(ByVal lateBoundApp As Object, ByVal proxy As ProjectProxy)
		Dim entdefcount As Integer
		Dim success As Boolean
		Dim entdefs
		Dim mspApp As MSProject.Application
		Dim fieldnames As frmSelectTaskColumns
		Dim session As ClearQuestOleServer.Session
		Dim updatedcount As Integer

		Dim tempmsg As String


		' A project that is both connected and linked is refused with a message naming the project
		' and database, so an existing link is never overwritten here.
		If proxy.Connected And proxy.HasLinkData Then
			tempmsg = "errAlreadyLinked"
			tempmsg = I18N.ResStringFormatted(tempmsg, proxy.Project.Name, proxy.CQDatabaseName)
			MsgBox(tempmsg, _
			MsgBoxStyle.OkOnly, _
			I18N.ResString("strAppName"))
			Exit Function
		End If

		' If link data exists but there is no connection, nothing happens at all.
		If Not proxy.HasLinkData Then
			' The session label combines the project name with the current time in general date
			' format.
			If proxy.ConnectToClearQuest(proxy.Project.Name & " " & Format(Now(), "General Date"), proxy.CQDatabaseName) Then
				session = proxy.Session
				session.SetBasicReturnStringMode(2)
				entdefs = GetValidEntityDefNames(session, entdefcount, success)
				If Not success Then
					MsgBox(I18N.ResStringFormatted("errUnableToQuery"), _
					MsgBoxStyle.Critical, _
					I18N.ResString("strAppName"))

				ElseIf entdefcount < 1 Then
					MsgBox(I18N.ResString("errNoValidRecordTypes"), _
					MsgBoxStyle.Critical, _
					I18N.ResString("strAppName"))

				Else
					fieldnames = New frmSelectTaskColumns(lateBoundApp)
					fieldnames.ShowDialog()
					' HasFields is checked so that closing the column dialog without a choice
					' leaves the project untouched.
					If fieldnames.HasFields Then
						mspApp = lateBoundApp
						' Since they may have defined these fields already (but went CANCEL above)
						' rename existing ones out of their way.
						If fieldnames.taskCQID <> proxy.TaskCQEntityIDField Then
							' A field id of 0 means the proxy has no field recorded yet, so only a
							' previously used field is renamed before the newly chosen one.
							If proxy.TaskCQEntityIDField <> 0 Then
								mspApp.CustomFieldRename(proxy.TaskCQEntityIDField)
							End If
							mspApp.CustomFieldRename(fieldnames.taskCQID)
						End If
						If fieldnames.taskCQData <> proxy.TaskCQDataField Then
							If proxy.TaskCQDataField <> 0 Then
								mspApp.CustomFieldRename(proxy.TaskCQDataField)
							End If
							mspApp.CustomFieldRename(fieldnames.taskCQData)
						End If
						If fieldnames.taskCQData2 <> proxy.TaskCQDataField2 Then
							If proxy.TaskCQDataField2 <> 0 Then
								mspApp.CustomFieldRename(proxy.TaskCQDataField2)
							End If
							mspApp.CustomFieldRename(fieldnames.taskCQData2)
						End If
						If fieldnames.taskCQData3 <> proxy.TaskCQDataField3 Then
							If proxy.TaskCQDataField3 <> 0 Then
								mspApp.CustomFieldRename(proxy.TaskCQDataField3)
							End If
							mspApp.CustomFieldRename(fieldnames.taskCQData3)
						End If
						If fieldnames.taskCQType <> proxy.TaskCQEntityDefField Then
							If proxy.TaskCQEntityDefField <> 0 Then
								mspApp.CustomFieldRename(proxy.TaskCQEntityDefField)
							End If
							mspApp.CustomFieldRename(fieldnames.taskCQType)
						End If

						' ...and assign our text strings to the recently renamed fields.
						If fieldnames.taskCQID <> proxy.TaskCQEntityIDField Then
							mspApp.CustomFieldRename(fieldnames.taskCQID, I18N.ResString("strRecordID"))
							mspApp.CustomFieldProperties(fieldnames.taskCQID, MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, CType(10, MSProject.PjSummaryCalc))
						End If
						If fieldnames.taskCQData <> proxy.TaskCQDataField Then
							mspApp.CustomFieldRename(fieldnames.taskCQData, I18N.ResString("strData"))
							mspApp.CustomFieldProperties(fieldnames.taskCQData, MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, CType(10, MSProject.PjSummaryCalc))
						End If
						If fieldnames.taskCQData2 <> proxy.TaskCQDataField2 Then
							mspApp.CustomFieldRename(fieldnames.taskCQData2, I18N.ResString("strData2"))
							mspApp.CustomFieldProperties(fieldnames.taskCQData2, MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, CType(10, MSProject.PjSummaryCalc))
						End If
						If fieldnames.taskCQData3 <> proxy.TaskCQDataField3 Then
							mspApp.CustomFieldRename(fieldnames.taskCQData3, I18N.ResString("strData3"))
							mspApp.CustomFieldProperties(fieldnames.taskCQData3, MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, CType(10, MSProject.PjSummaryCalc))
						End If
						If fieldnames.taskCQType <> proxy.TaskCQEntityDefField Then
							mspApp.CustomFieldRename(fieldnames.taskCQType, I18N.ResString("strRecordType"))
							If success Then
								' Rebuilds the chosen type field's value list from the queried
								' names and adds default field mappings for each type that the
								' proxy did not list before.
								updatedcount = UpdateRecordTypeList(proxy, entdefs, fieldnames.taskCQType)
							Else
								mspApp.CustomFieldProperties(fieldnames.taskCQType, MSProject.PjCustomFieldAttribute.pjFieldAttributeNone, CType(10, MSProject.PjSummaryCalc))
							End If
						End If

						proxy.CreateDefaultTaskFieldMappings(Nothing)
						proxy.FileFormatVersion = CURRENT_FILE_FORMAT_VERSION
						' Stores the chosen custom field ids together with the caller id and
						' database name; later runs read these through the proxy's HasLinkData and
						' field properties.
						proxy.RecordLinkData(fieldnames.taskCQID, fieldnames.taskCQType, fieldnames.taskCQData, fieldnames.taskCQData2, fieldnames.taskCQData3, proxy.CQCallerID, proxy.CQDatabaseName)

						tempmsg = I18N.ResStringFormatted("strAddColumns", proxy.CQDatabaseName)
						MsgBox(tempmsg, MsgBoxStyle.Information, I18N.ResString("strAppName"))
					End If ' user didn't hit cancel
				End If ' success of GetValidEntityDefNames
			End If ' user didn't hit cancel
		End If ' ok, we're linked
	End Function

	Function UpdateRecordTypesFromClearQuest(ByVal lateBoundApp As Object, ByVal proxy As ProjectProxy)
		Dim entdefs
		Dim updatedcount As Integer
		Dim success As Boolean
		Dim session As ClearQuestOleServer.Session

		If proxy.Connected Then
			session = proxy.Session
			' updatedcount receives the number of record types found; it is then overwritten with
			' the number actually added to the list.
			entdefs = GetValidEntityDefNames(session, updatedcount, success)
			If success And updatedcount < 1 Then
				MsgBox(I18N.ResString("errNoValidRecordTypes"), MsgBoxStyle.Critical, I18N.ResString("strAppName"))
			ElseIf success Then
				updatedcount = UpdateRecordTypeList(proxy, entdefs)
				MsgBox(I18N.ResString("strUpdatedRecordTypes"), MsgBoxStyle.Exclamation, I18N.ResString("strAppName"))
			Else
				MsgBox(I18N.ResStringFormatted("errUnableToQuery"), _
					MsgBoxStyle.Critical, _
					I18N.ResString("strAppName"))
			End If
		Else
			' Without a connection, a project that has never been linked starts the full link flow
			' instead; a linked but disconnected project gets no message.
			If Not proxy.HasLinkData Then
				LinkToClearQuest(lateBoundApp, proxy)
			End If
		End If
	End Function

	Function UpdateRecordTypeList(ByRef proxy As ProjectProxy, ByVal entitydefnames As Object, Optional ByVal taskCQType As Integer = -1) As Integer
		Dim MSP As MSProject.Application = proxy.Project.Application
		Dim success As Boolean
		Dim name, comp As Object
		Dim oldlist As System.Collections.ArrayList
		Dim addtofields As Boolean

		oldlist = proxy.CQRecordTypes
		' The default of -1 means the type field already recorded on the proxy is used.
		If taskCQType = -1 Then
			taskCQType = proxy.TaskCQEntityDefField
		End If

		UpdateRecordTypeList = 0

		proxy.ClearCQRecordTypes()
		On Error GoTo wrapupbad
1:
		' Kill all existing versions of the list		
		success = MSP.CustomFieldValueListDelete(taskCQType)
		GoTo 1 ' keep deleting until an error occurs
wrapupbad:
		' The delete loop only ends through an error: 1101 is cleared silently, and any other
		' error is shown before the list is rebuilt anyway.
		If Err.Number = 1101 Then
			Err.Clear()
		ElseIf Err.Number > 0 Then
			MsgBox(I18N.ResStringFormatted("errGeneral", Err.Number, Err.Description), MsgBoxStyle.OkOnly, I18N.ResString("strAppName"))
		End If

		' Now recreate it as we'd like to see it,
		' according to the query results.
		MSP.CustomFieldProperties(taskCQType, MSProject.PjCustomFieldAttribute.pjFieldAttributeValueList, CType(10, MSProject.PjSummaryCalc))
        MSP.CustomFieldValueList(taskCQType, False, "", False, True, True)
		' For example, with old types {A, B} and new names {A, C}, both values are added and 2 is
		' returned; only C gets default field mappings, because A is found in the old list.
		For Each name In entitydefnames
			proxy.AddCQRecordType(name)
			success = MSP.CustomFieldValueListAdd(taskCQType, name)
			If success Then
				UpdateRecordTypeList = UpdateRecordTypeList + 1
				' If the user deleted the link between the MSP field and the CQ field, 
				' let's be sure that the new link exists between the new record type's 
				' fields
				addtofields = True
				For Each comp In oldlist
                    ' With no Option Compare, StrComp compares binary, so names that differ only
                    ' in case count as new types.
                    If StrComp(comp, name) = 0 Then
                        addtofields = False
                    End If
				Next
				If addtofields Then
					proxy.CreateDefaultTaskFieldMappings(name)
				End If

			End If
		Next
	End Function

	''' <summary>
	''' Returns Nothing when no types are found; callers therefore test count and success, not the
	''' returned array.
	''' </summary>
	Function GetValidEntityDefNames(ByVal sess As ClearQuestOleServer.Session, ByRef count As Integer, ByRef success As Boolean)
		Dim entdefnames As Object
		Dim entdef As Object
		Dim retlist() As String

		success = False
		entdefnames = GetPackageEntityDefNames(sess, "AMWorkActivitySchedule", count, success)
		' Count is 0 both when the query failed and when it succeeded with no matching types;
		' success tells the two apart.
		If count = 0 Then
			Exit Function
		End If
		' The names are copied into a new string array and recounted, e.g. three names give
		' elements 0 to 2 and count 3.
		count = 0
		For Each entdef In entdefnames
			retlist = GrowStringArray(retlist)
			retlist(UBound(retlist)) = entdef
			count = count + 1
		Next
		GetValidEntityDefNames = retlist
	End Function

	Private Function GetPackageEntityDefNames(ByVal sess As ClearQuestOleServer.Session, _
										  ByVal pkgName As String, _
										  ByRef entitydefcount As Integer, _
										  ByRef querysucceeded As Boolean)
		Dim entdefnames() As String
		Dim curpkg As Object
		Dim CQpkgRevlist As Object
		Dim thepackagename As String
		Dim therevname As String
		Dim dbentdefs As Object
		Dim thedefname As Object

		CQpkgRevlist = sess.GetEnabledPackageRevs()

		entitydefcount = 0

        For Each curpkg In CQpkgRevlist
            thepackagename = curpkg.PackageName
            ' This exact string comparison selects the package; only the first matching revision
            ' is used, because of the Exit For below.
            If thepackagename = pkgName Then
                ' We've got our desired package, now let's get the entity names enabled for this user in this DB/package
                therevname = curpkg.RevString
                ' If the enabled entity definitions cannot be read, control jumps past the success
                ' flag, so the caller sees a failed query with count 0.
                On Error GoTo errUserNotInPackage
                dbentdefs = sess.GetEnabledEntityDefs(thepackagename, therevname)
                On Error GoTo 0

                For Each thedefname In dbentdefs
                    entdefnames = GrowStringArray(entdefnames)
                    entdefnames(UBound(entdefnames)) = thedefname.GetName()
                    entitydefcount = entitydefcount + 1
                Next
                Exit For
            End If
        Next
		' Also reached when no package matches; that gives success with count 0, which callers
		' report as no valid record types.
		querysucceeded = True

errUserNotInPackage:
		GetPackageEntityDefNames = entdefnames
	End Function

	Function GetEntitiesForImport(ByVal sess As CCINTSVRLib.CQSession) As CCINTSVRLib.AssociatedEntities
		Dim briefcaseName As String
		Dim browserresponse As CCINTSVRLib.CQEntityBrowserResponse
		Dim pBrowser As CCINTSVRLib.CQEntityBrowser

		' the browser works based off of families, since multiple record types can exist in a
		' single family.
		briefcaseName = I18N.ResString("strAMScheduleFamilyName")

		' Get and Check CQEntityBrowser.
		pBrowser = sess.GetCQEntityBrowser()
		pBrowser.SelectionMode = CType(1, CCINTSVRLib.CQEntitySelectionMode)
		pBrowser.bMustReturnSelection = 0
		pBrowser.HelpFilePath = "CQ.hlp"
		pBrowser.HelpID = 140373

		browserresponse = pBrowser.DisplayBrowser(I18N.ResString("strSelectRecordsToImport"), briefcaseName, "", sess.OAdSession)
		' A response of 1 yields Nothing, which the importer's Act takes as a reason to exit
		' without any message.
		If browserresponse = CType(1, CCINTSVRLib.CQEntityBrowserResponse) Then
			GetEntitiesForImport = Nothing
		Else
			' The selection may still be empty; the importer's Act checks Count and warns when no
			' records were chosen.
			GetEntitiesForImport = pBrowser.GetSelectedEntities()
		End If
	End Function

	Function GetEntityFieldString(ByVal ent As ClearQuestOleServer.OAdEntity, ByVal name As String) As String
		Dim fmt As ClearQuestOleServer.OAdFieldInfo
		Dim val As String
		On Error GoTo ErrorHandler
		fmt = ent.GetFieldValue(name)
		' Any other status leaves the result unset; the function then returns Nothing, which VB
		' string comparison treats as equal to an empty string.
		If fmt.GetValueStatus() <> 2 Then 'cqFieldStatusVALID Then
			On Error GoTo 0
			Exit Function
		End If
		val = fmt.GetValue()
		If val = "" Then
			On Error GoTo 0
			Exit Function
		End If
		On Error GoTo 0
		GetEntityFieldString = val
Exit Function
' Any error while reading the field or its status returns an empty string instead of raising.
ErrorHandler:
		GetEntityFieldString = ""
	End Function

	Private Function GrowStringArray(ByVal arr() As String) As String()
		Dim oldbound As Long
		oldbound = -1
		' UBound raises on an array that is Nothing; the skipped error keeps oldbound at -1, so
		' the first growth makes a one-element array.
		On Error Resume Next
		oldbound = UBound(arr)
		' For example, an upper bound of 2 becomes 3; Preserve keeps the existing elements and
		' leaves the new last one empty for the caller to fill.
		ReDim Preserve arr(oldbound + 1)
		GrowStringArray = arr
	End Function

End Module
