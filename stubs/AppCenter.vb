' Stand-in for the App Center SDK (analytics and crash reports), which can't be had here.
' Start keeps the services it is given and logs them; Analytics logs each tracked event once started.
Namespace Microsoft.AppCenter
    Public Enum LogLevel
        Verbose
    End Enum

    Public Class AppCenter
        Friend Shared Services As Type() = {}

        Public Shared Property LogLevel As LogLevel

        Public Shared Sub Start(appSecret As String, ParamArray services As Type())
            AppCenter.Services = services
            Console.WriteLine("AppCenter: started " & String.Join(", ", Array.ConvertAll(services, Function(t) t.Name)))
        End Sub
    End Class
End Namespace

Namespace Microsoft.AppCenter.Analytics
    Public Class Analytics
        Public Shared Sub TrackEvent(name As String)
            If Array.IndexOf(AppCenter.Services, GetType(Analytics)) >= 0 Then Console.WriteLine("Analytics: event " & name)
        End Sub
    End Class
End Namespace

Namespace Microsoft.AppCenter.Crashes
    Public Class Crashes
    End Class
End Namespace
