' Two assembly-wide interface references that stay Nothing until some code assigns them.
Option Explicit On
Option Strict On

Friend Module modGlobalVariables

    Public PWPOUiKernel As PWID.Interfaces.IPACTwareUIKernel2
    Public PWBOLog As PWID.Interfaces.IPACTwareLog



End Module
