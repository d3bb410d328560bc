' Adds MakeCurrent to PriTriple, passing its three link fields to CurPrimitive.
Imports System.Runtime.CompilerServices
Imports Dravarel.MGDS.Cad

Module PriTripleExtensions
    <Extension()> _
    Friend Sub MakeCurrent(ByVal self As PriTriple)
        CurPrimitive(self.llink, self.vlink, self.plink)
    End Sub

End Module
