' Provides one shared, module-wide instance each of two project classes and of the RDO engine,
' Excel Global and DAO engine objects.
Option Strict Off
Option Explicit On

Module UpgradeSupport
	
	Friend Class2200_definst As New Class2200()
	Friend NorberiaTxtHdl_definst As New NorberiaTxtHdl()
	Friend RDOrdoEngine_definst As RDO.rdoEngine = New RDO.rdoEngineClass()
	Friend ExcelGlobal_definst As Excel.Global = New Excel.GlobalClass()
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass()
	
End Module
