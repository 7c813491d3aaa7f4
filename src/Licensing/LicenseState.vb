Namespace Licensing

    ''' <summary>
    ''' The licence states that LicenseManager.GetState reports and check_reg_v2 acts on. Only
    ''' Licensed and TrialActive turn the tools on.
    ''' </summary>
    Public Enum LicenseState
        NeedsActivation
        Licensed
        TrialActive
        Expired
        WrongMachine
        TrialExpired
        Refunded
        Banned
        Tampered
        ClockTampered
    End Enum

End Namespace
