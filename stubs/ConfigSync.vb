' Settings pages rewrite web.config. Mono restarts the application as soon as the file changes,
' aborting the request that is still writing it (web.config left half written or empty, later
' keys unsaved). start.sh turns Mono's file watching off (MONO_MANAGED_WATCHER=disabled); this
' module (web.config httpModules) instead copies the file's appSettings into
' ConfigurationManager.AppSettings at the start of each request, as a restart would. Mono keeps
' one AppSettings collection per request path, so each one is brought up to date on its own.
Public Class ConfigSyncModule
    Implements System.Web.IHttpModule

    Private Shared ReadOnly synced As New Dictionary(Of System.Collections.Specialized.NameValueCollection, DateTime)

    Public Sub Init(app As System.Web.HttpApplication) Implements System.Web.IHttpModule.Init
        AddHandler app.BeginRequest, AddressOf Sync
    End Sub

    Public Sub Dispose() Implements System.Web.IHttpModule.Dispose
    End Sub

    Private Shared Sub Sync(sender As Object, e As EventArgs)
        Dim path = IO.Path.Combine(System.Web.HttpRuntime.AppDomainAppPath, "web.config")
        Dim written = IO.File.GetLastWriteTimeUtc(path)
        Dim settings = System.Configuration.ConfigurationManager.AppSettings
        SyncLock synced
            Dim seen As DateTime
            If synced.TryGetValue(settings, seen) AndAlso seen = written Then Return
            Try
                Dim doc As New Xml.XmlDocument()
                doc.Load(path)
                For Each node As Xml.XmlElement In doc.SelectNodes("/configuration/appSettings/add")
                    settings(node.GetAttribute("key")) = node.GetAttribute("value")
                Next
                synced(settings) = written
            Catch ex As Exception
                ' Still being written: the next request reads it.
            End Try
        End SyncLock
    End Sub
End Class
