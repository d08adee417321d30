' Stand-in for the ADOX COM library (Microsoft ADO Ext. for DDL and Security).
' It holds only what the suite calls (funGene.funADO.CreaAccessDB). There is no Access
' (Jet/ACE) engine here, so Create throws a COMException that the caller's Try/Catch reports.
Imports System.Runtime.InteropServices

Namespace ADOX

    Public Class Catalog

        ''' <summary>
        ''' Would create an Access database from an OLE DB connection string. Always throws here.
        ''' </summary>
        Public Function Create(ByVal ConnectString As String) As Object
            Throw New COMException("ADOX.Catalog.Create: no Access (Jet/ACE) engine is available on this system; " &
                                   "the database cannot be created (" & ConnectString & ").")
        End Function

    End Class

End Namespace
