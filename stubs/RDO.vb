' Stand-in for RDO (Remote Data Objects), which can't be had here: UpgradeSupport creates its
' engine, and nothing else in the program uses it.
Namespace RDO

    Public Class rdoEngine
    End Class

    Public Class rdoEngineClass
        Inherits rdoEngine
    End Class

End Namespace
