' TEMPORARY: empty bodies for routines later desktop issues deliver, only so StmCalcMain
' compiles meanwhile. Whoever writes a routine for real deletes its line here.
Friend Module Pending
End Module
