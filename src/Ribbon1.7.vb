Imports Microsoft.Office.Tools.Ribbon
Imports ZXing
Imports ZXing.Common
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop.Excel

Partial Public Class Ribbon1
    Inherits RibbonBase

    Sub check_reg_v2()

        version = VersionNo.Major.ToString & "." & VersionNo.Minor.ToString & "." & VersionNo.Build.ToString


        ' ──── One-time migration of an earlier license. Bounded to
        ' 25 seconds so a slow server cannot hold up ribbon
        ' initialization. ────
        Try
            If Not Licensing.Migration.AlreadyDone() Then
                Task.Run(Function() Licensing.Migration.RunAsync()).Wait(TimeSpan.FromSeconds(25))
            End If
        Catch
            ' swallow — startup must not break on migration issues
        End Try

        ' ──── Check current license state FIRST via cache ────
        '
        ' The ribbon initializes from the locally cached license state.
        ' If that state is expired or unknown, a foreground check is made
        ' so the ribbon picks up the server's verdict before it paints.

        Dim state As Licensing.LicenseState = Licensing.LicenseState.NeedsActivation
        Try
            state = Licensing.LicenseManager.GetState()
        Catch
            state = Licensing.LicenseState.NeedsActivation
        End Try

        Select Case state
            Case Licensing.LicenseState.Licensed

                reading_layout = True
                reg_completed = 1

            Case Licensing.LicenseState.TrialActive

                reading_layout = True
                reg_completed = 0

            Case Licensing.LicenseState.Expired, Licensing.LicenseState.WrongMachine

                ' Cached license says Expired/WrongMachine. Try a
                ' *blocking* foreground verification with an 8-second
                ' ceiling so a recently re-activated or extended license
                ' is recognized before the ribbon paints.

                reading_layout = False
                reg_completed = 0

                Dim fresh As Licensing.LicenseState
                Try
                    Task.Run(Function() Licensing.LicenseManager.RunStartupVerificationAsync()) _
                        .Wait(TimeSpan.FromSeconds(8))
                    fresh = Licensing.LicenseManager.GetState()
                    If fresh = Licensing.LicenseState.Licensed OrElse _
                       fresh = Licensing.LicenseState.TrialActive Then
                        reading_layout = True
                        reg_completed = If(fresh = Licensing.LicenseState.Licensed, 1, 0)
                    End If
                    ' Otherwise leave the cached Expired/WrongMachine
                    ' verdict in place.
                Catch
                    ' Foreground check failed; keep the cached verdict.
                End Try

            Case Licensing.LicenseState.TrialExpired, Licensing.LicenseState.Refunded, _
                 Licensing.LicenseState.Banned, Licensing.LicenseState.Tampered, _
                 Licensing.LicenseState.ClockTampered

                reading_layout = False
                reg_completed = 0

            Case Else
                ' Any other state — fall back to a blocking one-shot
                ' online validation.
                Try
                    Dim activation As Licensing.ActivationResult = Nothing
                    Try
                        activation = Task.Run(Function() Licensing.LicensePoller.ValidateOnceAsync()).Result
                    Catch
                        activation = Nothing
                    End Try

                    If activation IsNot Nothing AndAlso activation.Ok Then
                        reading_layout = True
                        If activation.State = Licensing.LicenseState.Licensed Then
                            reg_completed = 1
                        Else
                            reg_completed = 0
                        End If
                    Else
                        reading_layout = False
                        reg_completed = 0
                    End If
                Catch
                    reading_layout = False
                    reg_completed = 0
                End Try
        End Select

        ' ──── License check ────
        If reading_layout Then
            Try
                Dim licensed As Boolean = True
                Try
                    licensed = Task.Run(Function() mprocedures.CheckLicense(False)).Result
                Catch
                    licensed = True
                End Try

                If Not licensed Then
                    reading_layout = False
                    reg_completed = 0
                End If
            Catch
            End Try
        End If

        ' Async background check to upgrade license status if possible
        Licensing.LicenseManager.MaybeRefreshInBackground()
    End Sub

End Class
