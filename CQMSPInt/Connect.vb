' Registers a COM add-in that Project loads through IDTExtensibility2. OnConnection keeps the
' application and add-in instance, sets up localization and builds the ClearQuest menu;
' OnBeginShutdown clears the menu references and disconnects from the ClearQuest server. The
' remaining events do nothing.
Imports System.Runtime.InteropServices

''' <summary>
''' The menu code builds each button's OnAction from the add-in instance's ProgId.
''' </summary>
<GuidAttribute("613456BA-3993-4962-8B59-EDA561807DF3"), ProgIdAttribute("CQMSPInt.Connect")> _
Public Class Connect
    Implements AddInDesignerObjects.IDTExtensibility2

    ''' <summary>
    ''' Kept from OnConnection so that OnBeginShutdown can pass the same objects to
    ''' DestroyClearQuestMenu.
    ''' </summary>
    Private applicationObject As Object
    Private addInInstance As Object

    Public Sub New()

    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) _
        Implements AddInDesignerObjects.IDTExtensibility2.OnBeginShutdown
        ' Resume Next lets the server disconnect run even if menu teardown fails.
        On Error Resume Next
        DestroyClearQuestMenu(applicationObject, addInInstance)
        DisconnectFromClearQuestServer()
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) _
        Implements AddInDesignerObjects.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) _
        Implements AddInDesignerObjects.IDTExtensibility2.OnStartupComplete
    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As AddInDesignerObjects.ext_DisconnectMode, ByRef custom As System.Array) _
        Implements AddInDesignerObjects.IDTExtensibility2.OnDisconnection
    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As AddInDesignerObjects.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements AddInDesignerObjects.IDTExtensibility2.OnConnection
        applicationObject = application
        addInInstance = addInInst

        ' Localization and menu creation sit in separate Try blocks, so a localization failure is
        ' reported and menu creation is still attempted.
        Try
            ' Initialize the localization utility
            InitializeI18N()
        Catch ex As Exception
            MsgBox("Exception: " & ex.ToString)
        End Try

        Try
            ' Insert the ClearQuest menu
            CreateClearQuestMenu(applicationObject, addInInstance)
        Catch ex As Exception
            MsgBox("Exception: " & ex.ToString)
        End Try
    End Sub
End Class
