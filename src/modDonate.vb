Imports System.Diagnostics.Process

Module modDonate

    'if user isnt licenced then if a week has passed since donate popup then it is shown to the user
    Public Sub checkAndDisplayDonateForm()

        Try

            If isLicenced = False Then

                ' The difference is in whole calendar days, so a popup last shown on a Monday
                ' appears again from the following Monday onward.
                If Date.Today.Subtract(My.Settings.DonatePopupLastShown.Date).Days >= 7 Then

                    LaunchDonateForm()

                End If

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    'stores the date the popup was last shown so that it isn't shown again for a week
    Public Sub updateNextDonateSetting(ByVal lastShowDate As Date)

        Try

            ' Only the date part is used later, because the check compares .Date with today.
            My.Settings.DonatePopupLastShown = lastShowDate

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    'launches the donate page in the users browser
    Public Sub LaunchDonatePageInBrowser()

        Try

            Dim donateSite As Process = Start("xdg-open", "http://www.donate-site.example/donate/default.htm")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

End Module
