''' <summary>
''' Builds a ClearQuest popup under Project's Tools menu, with Synchronize, Export and Import
''' entries plus an admin submenu for field mapping, record-type update and linking, and routes each
''' button's Click to a handler. CreateClearQuestMenu must run before any click, because it fills
''' the application references and the WithEvents button fields that the handlers depend on;
''' DestroyClearQuestMenu clears them again. Each handler wraps the active project in a new
''' ProjectProxy, makes sure the project is linked and connected, and then passes it to a worker
''' object or dialog. Any failure jumps to ReportError, which turns the current error into a message
''' box.
''' </summary>
Module ClearQuestMenu
    ''' <summary>
    ''' The buttons are kept in WithEvents fields because their Click events reach the handlers
    ''' below only while these fields hold them.
    ''' </summary>
    Private WithEvents btnLink As Office.CommandBarButton
    Private WithEvents btnSynchronize As Office.CommandBarButton
    Private WithEvents btnExport As Office.CommandBarButton
    Private WithEvents btnImport As Office.CommandBarButton
    Private WithEvents btnUpdate As Office.CommandBarButton
    Private WithEvents btnMapping As Office.CommandBarButton

    ''' <summary>
    ''' The same application object is held twice: typed for command-bar access, and as Object for
    ''' the late-bound calls to LinkToClearQuest and UpdateRecordTypesFromClearQuest.
    ''' </summary>
    Private mvarApp As MSProject.Application
    Private mvarLateBindingApp As Object

    Public Function CreateClearQuestMenu(ByVal Application As Object, ByVal AddInInst As Object)
        On Error Resume Next
        ' The application is captured only on the first call; later calls keep the earlier
        ' references.
        If (mvarApp Is Nothing) Then
            mvarApp = Application
            mvarLateBindingApp = Application
        End If

        On Error Resume Next
        Dim toolsBar As Office.CommandBar = Nothing
        Dim adminPopup As Office.CommandBarPopup
        Dim cqPopup As Office.CommandBarPopup

        Dim progID As String

        ' The Tools bar is looked up by its localized name first, then by the English name
        ' "Tools"; with Resume Next a failed lookup just leaves toolsBar as Nothing.
        toolsBar = mvarApp.CommandBars(ResString("strToolsMenu"))

        If toolsBar Is Nothing Then
            toolsBar = mvarApp.CommandBars("Tools")
        End If

        ' Any popup left with the "ClearQuest" tag is deleted and rebuilt, so repeated calls do
        ' not stack duplicate menus.
        cqPopup = toolsBar.FindControl(, , "ClearQuest")
        If Not cqPopup Is Nothing Then
            cqPopup.Delete()
        End If

        ' The fifth argument marks the control as temporary, so Office does not keep it once the
        ' application closes.
        cqPopup = toolsBar.Controls.Add(Office.MsoControlType.msoControlPopup, , , , True)
        cqPopup.Caption = ResString("strClearQuestMenu")
        cqPopup.Tag = "ClearQuest"

        ' OnAction uses the add-in's ProgId in the "!<ProgId>" form, which ties each button to
        ' this add-in.
        progID = "!<" & AddInInst.ProgId & ">"
        btnSynchronize = CreateMenuButton(cqPopup, ResString("strSynchronizeMenu"), progID, "ClearQuestSynchronize")
        btnExport = CreateMenuButton(cqPopup, ResString("strExportMenu"), progID, "ClearQuestExport")
        btnImport = CreateMenuButton(cqPopup, ResString("strImportMenu"), progID, "ClearQuestImport")

        ' The admin submenu is searched for inside the new popup and added only when it is not
        ' found.
        adminPopup = cqPopup.CommandBar.FindControl(Office.MsoControlType.msoControlPopup, , "ClearQuestAdmin")
        If adminPopup Is Nothing Then
            adminPopup = cqPopup.CommandBar.Controls.Add(Office.MsoControlType.msoControlPopup, , , , True)
            adminPopup.Caption = ResString("strAdminMenu")
            adminPopup.Tag = "ClearQuestAdmin"
        End If
        btnMapping = CreateMenuButton(adminPopup, ResString("strMappingMenu"), progID, "ClearQuestMapping")
        btnUpdate = CreateMenuButton(adminPopup, ResString("strUpdateMenu"), progID, "ClearQuestUpdate")
        btnLink = CreateMenuButton(adminPopup, ResString("strLinkMenu"), progID, "ClearQuestLink")
    End Function

    Public Function DestroyClearQuestMenu(ByVal Application As Object, ByVal AddInInst As Object)
        btnSynchronize = Nothing
        btnImport = Nothing
        btnExport = Nothing
        btnLink = Nothing
        btnMapping = Nothing
        btnUpdate = Nothing

        mvarLateBindingApp = Nothing
        mvarApp = Nothing
    End Function

    ''' <summary>
    ''' Returns the named control of command bar T; with Resume Next any failed lookup leaves the
    ''' result as Nothing.
    ''' </summary>
    Private Function GetMenuItem(ByVal T As String, ByVal C As String) As Office.CommandBarPopup
        On Error Resume Next
        GetMenuItem = mvarApp.CommandBars(T).Controls.Item(C)
    End Function

    ''' <summary>
    ''' Reuses a button that carries the same tag anywhere in the application's command bars instead
    ''' of adding a second one, and adds a new temporary button under parent only when none exists.
    ''' Caption, action and tag are rewritten either way, so a reused button picks up the current
    ''' localized text.
    ''' </summary>
    Private Function CreateMenuButton(ByVal parent As Office.CommandBarPopup, ByVal caption As String, ByVal action As String, ByVal tag As String) As Office.CommandBarButton
        Dim found As Office.CommandBarControls
        Dim button As Office.CommandBarButton

        ' FindControls can give back Nothing or an empty collection when no control matches, and
        ' both cases lead to adding a button.
        found = mvarApp.CommandBars.FindControls(Office.MsoControlType.msoControlButton, , tag)
        If found Is Nothing Then
            button = parent.Controls.Add(Office.MsoControlType.msoControlButton, , , , True)
        ElseIf found.Count = 0 Then
            button = parent.Controls.Add(Office.MsoControlType.msoControlButton, , , , True)
        Else
            button = found.Item(1)
        End If
        button.Caption = caption
        button.OnAction = action
        button.Tag = tag
        CreateMenuButton = button
    End Function

    Private Sub btnSynchronize_Click(ByVal ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSynchronize.Click
        On Error GoTo failout
        ' Each click builds a fresh proxy over the active project, so no state carries over
        ' between clicks.
        Dim Proxy As New ProjectProxy(mvarApp.ActiveProject)
        If Proxy.ValidateFileFormatVersion Then
            Dim scr As New ClearQuestSynchronizer(Proxy)
            ' An unconnected project that already has link data ends the click here with nothing
            ' done. A project with no link data is first sent through the link step, and the run
            ' goes ahead only if that leaves it both connected and linked.
            If Not Proxy.Connected Then
                If Proxy.HasLinkData Then
                    Exit Sub
                Else
                    LinkToClearQuest(mvarLateBindingApp, Proxy)
                    If Proxy.Connected And Proxy.HasLinkData Then
                        ' Assigning through the property also sets the synchronizer's Project from
                        ' the proxy.
                        scr.ProjectProxy = Proxy
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' Act also runs when the project was already connected, and then it uses the proxy
            ' given to the constructor.
            scr.Act()
        End If
        Exit Sub
failout:
        ReportError()
    End Sub

    Private Sub btnExport_Click(ByVal ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnExport.Click
        On Error GoTo failout
        Dim Proxy As New ProjectProxy(mvarApp.ActiveProject)
        If Proxy.ValidateFileFormatVersion Then
            Dim scr As New ClearQuestExporter(Proxy)
            If Not Proxy.Connected Then
                If Proxy.HasLinkData Then
                    Exit Sub
                Else
                    LinkToClearQuest(mvarLateBindingApp, Proxy)
                    If Proxy.Connected And Proxy.HasLinkData Then
                        scr.ProjectProxy = Proxy
                    Else
                        Exit Sub
                    End If
                End If
            End If
            scr.Act()
        End If
        Exit Sub
failout:
        ReportError()
    End Sub

    Private Sub btnImport_Click(ByVal ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnImport.Click
        On Error GoTo failout
        Dim Proxy As New ProjectProxy(mvarApp.ActiveProject)
        If Proxy.ValidateFileFormatVersion Then
            Dim scr As New ClearQuestImporter(Proxy)
            If Not Proxy.Connected Then
                If Proxy.HasLinkData Then
                    Exit Sub
                Else
                    LinkToClearQuest(mvarLateBindingApp, Proxy)
                    If Proxy.Connected And Proxy.HasLinkData Then
                        scr.ProjectProxy = Proxy
                    Else
                        Exit Sub
                    End If
                End If
            End If
            scr.Act()
        End If
        Exit Sub
failout:
        ReportError()
    End Sub

    Private Sub btnMapping_Click(ByVal ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnMapping.Click
        On Error GoTo failout
        Dim Proxy As New ProjectProxy(mvarApp.ActiveProject)
        If Proxy.ValidateFileFormatVersion Then
            Dim dlg As frmFieldMapping
            If Not Proxy.Connected Then
                If Proxy.HasLinkData Then
                    Exit Sub
                Else
                    LinkToClearQuest(mvarLateBindingApp, Proxy)
                    If Proxy.Connected And Proxy.HasLinkData Then
                        dlg = New frmFieldMapping(Proxy)
                    Else
                        Exit Sub
                    End If
                End If
            Else
                dlg = New frmFieldMapping(Proxy)
            End If
            dlg.ShowDialog()
            ' The mappings are written back once the dialog closes, whichever way it was closed.
            Proxy.WriteTaskFieldMappings()
        End If
        Exit Sub
failout:
        ReportError()
    End Sub

    Private Sub btnUpdate_Click(ByVal ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnUpdate.Click
        On Error GoTo failout
        Dim Proxy As New ProjectProxy(mvarApp.ActiveProject)
        ' No file-format or connection check is made before record types are updated; the proxy's
        ' properties are saved afterwards.
        UpdateRecordTypesFromClearQuest(mvarLateBindingApp, Proxy)
        Proxy.WriteProperties()
        Exit Sub
failout:
        ReportError()
    End Sub

    Private Sub btnLink_Click(ByVal ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnLink.Click
        On Error GoTo failout
        Dim Proxy As New ProjectProxy(mvarApp.ActiveProject)
        LinkToClearQuest(mvarLateBindingApp, Proxy)
        Exit Sub
failout:
        ReportError()
    End Sub

    ''' <summary>
    ''' Maps the error left in Err to a message. 424 gets the no-project text, -2147467259 gets the
    ''' incomplete-task text shown as critical, any other non-zero number shows its number and
    ''' description, and zero shows nothing.
    ''' </summary>
    Private Sub ReportError()
        Select Case Err.Number
            Case 424
                MsgBox(ResString("errNoProjectFile"), , ResString("strAppName"))
            Case 0
            Case -2147467259
                MsgBox(ResString("errIncompleteTask"), vbCritical, ResString("strAppName"))
            Case Else
                MsgBox(ResStringFormatted("errGeneral", Err.Number, Err.Description), , ResString("strAppName"))
        End Select
    End Sub

End Module
