; Stand-in ESC/POS appointment slip template of mandant 123456789 (lines that are no [COMMAND] are skipped)
[RESET]
[CODEPAGE]2
[AUSRICHTUNG]1
[FONT]48
[PRAXIS]1
[FONT]0
[PRAXIS]2
[PRAXIS]3
[PRAXIS]4
[FEED]
[AUSRICHTUNG]0
[FONT]8
[TEXT]1,Ihre Termine (<!--HEUTE-->)
[FONT]0
[TEXT]1,<!--NAME01-->
[TERMINE]
[TEXT]1,<!--Nxx-->. <!--TAGxx--> <!--DATUMxx--> <!--ZEITxx--> Uhr (<!--DAUERxx--> Min.)
[TEXT]0,------------------------------------------------
[/TERMINE]
[FEED]
[TEXT]1,Bitte sagen Sie Termine 24 Stunden vorher ab.
[BARCODE]4,60,<!--REZEPT01-->
[FEED]
[CUT]
