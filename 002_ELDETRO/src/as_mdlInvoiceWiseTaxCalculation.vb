' Declares a private binding to the Windows kernel32 Sleep function for this partial module.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ELDETRO.PublicModule
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq

Partial Module as_mdlInvoiceWiseTaxCalculation
	
	''' <summary>
	''' Blocks the calling thread for the given number of milliseconds; the alias maps asSleep1 to
	''' Sleep.
	''' </summary>
	Private Declare Sub asSleep1 Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
	
	
End Module
