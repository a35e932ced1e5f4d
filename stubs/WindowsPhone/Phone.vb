' Stand-in for the Windows Phone SDK: the page and its application bar, the launchers and
' choosers, the licence and the network information.

Namespace Microsoft.Phone.Controls
    Public Class PhoneApplicationPage
        Inherits FrameworkElement

        Public Property ApplicationBar As Shell.ApplicationBar
    End Class
End Namespace

Namespace Microsoft.Phone.Shell
    Public Class ApplicationBar
        Public ReadOnly Property Buttons As New List(Of ApplicationBarIconButton)
    End Class

    Public Class ApplicationBarIconButton
        Public Property IconUri As Uri
        Public Property Text As String

        Public Event Click As EventHandler

        Public Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

Namespace Microsoft.Phone.Tasks
    Public Enum TaskResult
        None
        OK
        Cancel
    End Enum

    Public Class EmailResult
        Inherits EventArgs

        Public Property TaskResult As TaskResult
        Public Property Email As String
    End Class

    ''' <summary>
    ''' Show offers the e-mail addresses of the phone's contacts on the console; the device answers
    ''' with Choose.
    ''' </summary>
    Public Class EmailAddressChooserTask
        ''' <summary>
        ''' The chooser that is open, until it is answered.
        ''' </summary>
        Public Shared Property Shown As EmailAddressChooserTask

        Private _EmailAddresses As List(Of String)

        Public Event Completed As EventHandler(Of EmailResult)

        Public Sub Show()
            _EmailAddresses = UserData.Contacts.Load().Where(Function(c) c.EmailAddresses IsNot Nothing).
                SelectMany(Function(c) c.EmailAddresses.Select(Function(m) m.EmailAddress)).ToList()
            For intIndex = 0 To _EmailAddresses.Count - 1
                Console.WriteLine("[e-mail chooser] " & (intIndex + 1) & ": " & _EmailAddresses(intIndex))
            Next
            Shown = Me
        End Sub

        ''' <summary>
        ''' Answers with the number-th address (from 1); 0 or a number beyond the list cancels.
        ''' </summary>
        Public Sub Choose(number As Integer)
            Shown = Nothing
            If number < 1 OrElse number > _EmailAddresses.Count Then
                RaiseEvent Completed(Me, New EmailResult With {.TaskResult = TaskResult.Cancel})
            Else
                RaiseEvent Completed(Me, New EmailResult With {.TaskResult = TaskResult.OK, .Email = _EmailAddresses(number - 1)})
            End If
        End Sub
    End Class

    Public Class MarketplaceReviewTask
        Public Sub Show()
            Console.WriteLine("[store] review page of this app")
        End Sub
    End Class
End Namespace

Namespace Microsoft.Phone.Marketplace
    ''' <summary>
    ''' The app is not bought here: IsTrial is True, and only a test of the app may set it otherwise.
    ''' </summary>
    Public Class LicenseInformation
        Friend Shared Trial As Boolean = True

        Public Function IsTrial() As Boolean
            Return Trial
        End Function
    End Class
End Namespace

Namespace Microsoft.Phone.Net.NetworkInformation
    Public Enum NetworkInterfaceType
        None
        Ethernet
        Wireless80211
        MobileBroadbandGsm
    End Enum

    ''' <summary>
    ''' Reads the machine's interfaces: the type of the first one that is up, loopback aside.
    ''' </summary>
    Public NotInheritable Class NetworkInterface
        Public Shared ReadOnly Property NetworkInterfaceType As NetworkInterfaceType
            Get
                Dim objUp = Global.System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().FirstOrDefault(
                    Function(n) n.OperationalStatus = Global.System.Net.NetworkInformation.OperationalStatus.Up AndAlso
                                n.NetworkInterfaceType <> Global.System.Net.NetworkInformation.NetworkInterfaceType.Loopback)
                If objUp Is Nothing Then Return NetworkInterfaceType.None
                Select Case objUp.NetworkInterfaceType
                    Case Global.System.Net.NetworkInformation.NetworkInterfaceType.Wireless80211
                        Return NetworkInterfaceType.Wireless80211
                    Case Global.System.Net.NetworkInformation.NetworkInterfaceType.Wwanpp, Global.System.Net.NetworkInformation.NetworkInterfaceType.Wwanpp2
                        Return NetworkInterfaceType.MobileBroadbandGsm
                    Case Else
                        Return NetworkInterfaceType.Ethernet
                End Select
            End Get
        End Property
    End Class
End Namespace
