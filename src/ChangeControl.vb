''' <summary>
''' Module members are shared program-wide, so Beta is one global string that starts empty and holds
''' no beta commands until something assigns it.
''' </summary>
Module ChangeControl

   'Most changes to code will only be labeled within code, for easier lookup on Ctrl+F.  These labels
   'will look like:

   '***** START <Developer> *****
   '**** <Change made, and if ticket number exists please note it >
   '***** END <Developer> *****

   '****v 4.0.38 changes start ****

   '***** START *****
   '**** TI-720 Update Formulas field to work with $CELL notations ****

   'This constant will replace the "NOT_ENABLED" code in the optional fields table (field 20 specifically)
   'Do not change this value!
   Public Const BetaSpecialCon As String = "BETA"

   'This variable will hold imported commands for beta testing purposes
   Public Beta As String = ""

   '***** END *****

   '****v 4.0.38 changes end ****

End Module
