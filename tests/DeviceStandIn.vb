Imports System.IO
Imports System.Reflection

''' <summary>
''' Reads the device stand-in (stubs/device) as the program does: over HTTP from the addresses that
''' stubs/device/serve gives it, or from its XML files.
''' </summary>
Friend Module DeviceStandIn

    Public Const ControllerIP As String = "10.77.0.2"
    Public Const ModuleIP As String = "10.77.0.3"

    ''' <summary>
    ''' XmlContainer.LoadXmls(ip) as the Read device button calls it. A stand-in that is not started or
    ''' does not answer fails the test here, before the program's read would end in a message box.
    ''' </summary>
    Public Function ReadIP(ip As String) As XmlContainer
        ' Without the stand-in's link (made by stubs/device/serve) these addresses would go out to
        ' the network: no request is sent then.
        If Not Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().Any(Function(n) n.Name = "tvr-host") Then
            Throw New InvalidOperationException("The device stand-in is not started: bash stubs/device/serve start")
        End If
        Using client As New Net.WebClient
            client.DownloadString($"http://{ip}/status.xml")
        End Using
        Dim container As New XmlContainer
        container.LoadXmls(ip)
        Return container
    End Function

    ''' <summary>
    ''' One XML file of the stand-in, e.g. File("controller", "module_status").
    ''' </summary>
    Public Function File(device As String, name As String) As XElement
        Return XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "device", device, name & ".xml"))
    End Function

    ''' <summary>
    ''' XmlContainer.LoadXmls with two roots, as the import after the file dialog.
    ''' </summary>
    Public Function Import(root1 As XElement, root2 As XElement) As XmlContainer
        Dim container As New XmlContainer
        container.LoadXmls(root1, root2)
        Return container
    End Function

    ''' <summary>
    ''' Joins a loaded container into a headend as TalvirioHeadend's load handlers do (one TalvirioModule
    ''' for each module base, the EdgeController of a controller), without their message boxes.
    ''' </summary>
    Public Function Headend(container As XmlContainer) As TalvirioHeadend
        Dim ah As New TalvirioHeadend With {
            .m_modules = container.ModuleBases.Select(Function(mb) New TalvirioModule(mb)).ToList()
        }
        If container.DeviceCategory = ModuleCategory.Controller Then
            Dim ctrl As New EdgeController(container.RootModulesSettings, container.RootModulesStatus, container.RootStatus)
            GetType(TalvirioHeadend).GetField("m_ctrl", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(ah, ctrl)
        End If
        Return ah
    End Function

    ''' <summary>
    ''' Form1 with the stand-in's controller loaded as its DeviceAdded handler does. It then opens each
    ''' table's page from the navigation, which binds its grid, and ends on the M3U EDIT page.
    ''' </summary>
    Public Function LoadedForm() As Form1
        Dim form As New Form1()
        form.Show()
        form.AH = ControllerHeadend()
        GetType(Form1).GetMethod("AH_DeviceAdded", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, Nothing)
        For Each page As TreeNode In form.TreeViewNavigation.Nodes(0).Nodes.Cast(Of TreeNode).Concat(form.TreeViewNavigation.Nodes(1).Nodes.Cast(Of TreeNode))
            form.TreeViewNavigation.SelectedNode = page
            Application.DoEvents()
        Next
        Return form
    End Function

    ''' <summary>
    ''' The headend of the stand-in's controller, read over HTTP.
    ''' </summary>
    Public Function ControllerHeadend() As TalvirioHeadend
        Return Headend(ReadIP(ControllerIP))
    End Function

End Module
