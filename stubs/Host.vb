' Stand-in for the host program: the example host. It opens (or creates) the database file, signs in
' the ixuser row with the given login, reads the properties file, loads the plug-in from the
' GarlaRen.dll beside it as the host loads a plug-in, and shows it in a window.
Imports System.IO
Imports System.Reflection
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

Namespace TORTERIO.Host
    Public Module Program
        ''' <summary>Arguments: database file, login, properties file.</summary>
        <STAThread>
        Public Sub Main(args As String())
            Application.EnableVisualStyles()
            Try
                Dim plugin As AbstractPlugInUC = Start(If(args.Length > 0, args(0), "dokumente.db"), If(args.Length > 1, args(1), Environment.UserName), If(args.Length > 2, args(2), "host.properties"))
                Dim f As New Form With {.Text = "TORTERIO - " & plugin.Name, .Size = New Size(1400, 800)}
                plugin.Dock = DockStyle.Fill
                f.Controls.Add(plugin)
                Application.Run(f)
            Catch ex As Exception
                LogHandler.ShowError(GetType(Program), ex.Message, ex)
            End Try
        End Sub

        ''' <summary>Everything the host does before it shows the plug-in; returns the plug-in control.</summary>
        Public Function Start(databaseFile As String, login As String, propertiesFile As String) As AbstractPlugInUC
            Dim here As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
            PropertyService.Load(propertiesFile)
            PlugInManager.AppDataPath = here
            PlugInManager.ReportsPath = Path.Combine(here, "Reports")
            Dim isNew As Boolean = Not File.Exists(databaseFile)
            Dim ds As New TORTERIODataSource(databaseFile)
            If isNew Then ds.ExcecuteNonQuery("insert into ixuser (name, [user]) values (@p0, @p0)", login)
            XMLProject.ActiveProject = New XMLProject(ds)
            PlugInManager.Instance = New PlugInManager With {.SecurityProvider = BLL.DRARALIO.DRARALIOSecurityProvider.SignIn(ds, login)}
            DOX.Framework.Core.Infrastructure.Initialize(ds, PlugInManager.Instance)

            Dim pluginType As Type = Assembly.LoadFrom(Path.Combine(here, "GarlaRen.dll")).GetTypes.First(
                Function(t) GetType(AbstractPlugInUC).IsAssignableFrom(t) AndAlso t.GetCustomAttributes(GetType(PlugInInfoAttribute), False).Any)
            Dim plugin As AbstractPlugInUC = CType(Activator.CreateInstance(pluginType), AbstractPlugInUC)
            plugin.PlugInManager = PlugInManager.Instance
            plugin.Name = CType(pluginType.GetCustomAttributes(GetType(PlugInInfoAttribute), False)(0), PlugInInfoAttribute).Title
            Return plugin
        End Function
    End Module
End Namespace
