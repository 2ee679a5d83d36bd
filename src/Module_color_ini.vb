' Supplies the built-in color configuration as one INI-formatted constant and reads single values
' out of it. A [Terminkalender] section lists 41 indexed entries (FarbenNamenN, FarbenBedeutungN,
' FarbenCodeN) and five default scheme names, and the scheme sections map those FarbenNamen values
' to strings of six comma-separated integers. GetDefault_ColorINI parses the constant with
' IniParser on every call, returns one value and falls back to Diskret when no section is given.
' Copy_Color_ini hands the unparsed constant to iniSchreiben under the name color.ini. Option
' Compare Text makes this file's own string comparisons case-insensitive.
Option Compare Text
Imports IniParser
Imports IniParser.Model
Imports Wochenplan.Module_Allgemein
''' <summary>
''' The only module-level data is the private constant below, so outside code reaches it solely
''' through the two public members, and no state carries over between calls.
''' </summary>
Module Module_color_ini

    ''' <summary>
    ''' Entries that share an index belong together: index 4 is name 15min, meaning "Termin 15 min"
    ''' and code "15'", and [Neutral] gives 15min the text "102,255,102,0,0,0". The scheme keys are
    ''' the FarbenNamen values, not the FarbenCode values (index 3 is named unvollst but coded
    ''' unvollständig), so the two must be kept matching. FarbenAnzahl = 41 equals the highest
    ''' FarbenNamen index, and FarbenDefaults = 5 equals the count of FarbenDefaultNamen entries.
    ''' [UserFarben] is a scheme section that is not among those five default names.
    ''' </summary>
    Private Const cColorIni As String = "[Terminkalender]" & vbCrLf _
        & "FarbenAnzahl = 41" & vbCrLf _
        & "FarbenNamen1 = AusserAZ" & vbCrLf _
        & "FarbenNamen2 = Freitermin" & vbCrLf _
        & "FarbenNamen3 = unvollst" & vbCrLf _
        & "FarbenNamen4 = 15min" & vbCrLf _
        & "FarbenNamen5 = 20min" & vbCrLf _
        & "FarbenNamen6 = 25min" & vbCrLf _
        & "FarbenNamen7 = 30min" & vbCrLf _
        & "FarbenNamen8 = 40min" & vbCrLf _
        & "FarbenNamen9 = 45min" & vbCrLf _
        & "FarbenNamen10 = 50min" & vbCrLf _
        & "FarbenNamen11 = 60min" & vbCrLf _
        & "FarbenNamen12 = 90min" & vbCrLf _
        & "FarbenNamen13 = unbekmin" & vbCrLf _
        & "FarbenNamen14 = Rehapat" & vbCrLf _
        & "FarbenNamen15 = ColA" & vbCrLf _
        & "FarbenNamen16 = ColB" & vbCrLf _
        & "FarbenNamen17 = ColC" & vbCrLf _
        & "FarbenNamen18 = ColD" & vbCrLf _
        & "FarbenNamen19 = ColE" & vbCrLf _
        & "FarbenNamen20 = ColF" & vbCrLf _
        & "FarbenNamen21 = ColG" & vbCrLf _
        & "FarbenNamen22 = ColH" & vbCrLf _
        & "FarbenNamen23 = ColI" & vbCrLf _
        & "FarbenNamen24 = ColJ" & vbCrLf _
        & "FarbenNamen25 = ColK" & vbCrLf _
        & "FarbenNamen26 = ColL" & vbCrLf _
        & "FarbenNamen27 = ColM" & vbCrLf _
        & "FarbenNamen28 = ColN" & vbCrLf _
        & "FarbenNamen29 = ColO" & vbCrLf _
        & "FarbenNamen30 = ColP" & vbCrLf _
        & "FarbenNamen31 = ColQ" & vbCrLf _
        & "FarbenNamen32 = ColR" & vbCrLf _
        & "FarbenNamen33 = ColS" & vbCrLf _
        & "FarbenNamen34 = ColT" & vbCrLf _
        & "FarbenNamen35 = ColU" & vbCrLf _
        & "FarbenNamen36 = ColV" & vbCrLf _
        & "FarbenNamen37 = ColW" & vbCrLf _
        & "FarbenNamen38 = ColX" & vbCrLf _
        & "FarbenNamen39 = ColY" & vbCrLf _
        & "FarbenNamen40 = ColZ" & vbCrLf _
        & "FarbenNamen41 = aktBlock" & vbCrLf _
        & "FarbenBedeutung1 = Pause/Freizeit" & vbCrLf _
        & "FarbenBedeutung2 = verfügbar" & vbCrLf _
        & "FarbenBedeutung3 = ohne Rez.Nr." & vbCrLf _
        & "FarbenBedeutung4 = Termin 15 min" & vbCrLf _
        & "FarbenBedeutung5 = Termin 20 min" & vbCrLf _
        & "FarbenBedeutung6 = Termin 25 min" & vbCrLf _
        & "FarbenBedeutung7 = Termin 30 min" & vbCrLf _
        & "FarbenBedeutung8 = Termin 40 min" & vbCrLf _
        & "FarbenBedeutung9 = Termin 45 min" & vbCrLf _
        & "FarbenBedeutung10 = Termin 50 min" & vbCrLf _
        & "FarbenBedeutung11 = Termin 60 min" & vbCrLf _
        & "FarbenBedeutung12 = Termin 90 min" & vbCrLf _
        & "FarbenBedeutung13 = schräge min-Zahl" & vbCrLf _
        & "FarbenBedeutung14 = Reha-Patient" & vbCrLf _
        & "FarbenBedeutung15 = Text für \A" & vbCrLf _
        & "FarbenBedeutung16 = Text für \B" & vbCrLf _
        & "FarbenBedeutung17 = Text für \C" & vbCrLf _
        & "FarbenBedeutung18 = Text für \D" & vbCrLf _
        & "FarbenBedeutung19 = Text für \E" & vbCrLf _
        & "FarbenBedeutung20 = Text für \F" & vbCrLf _
        & "FarbenBedeutung21 = Text für \G" & vbCrLf _
        & "FarbenBedeutung22 = Text für \H" & vbCrLf _
        & "FarbenBedeutung23 = Text für \I" & vbCrLf _
        & "FarbenBedeutung24 = Text für \J" & vbCrLf _
        & "FarbenBedeutung25 = Text für \K" & vbCrLf _
        & "FarbenBedeutung26 = Text für \L" & vbCrLf _
        & "FarbenBedeutung27 = Text für \M" & vbCrLf _
        & "FarbenBedeutung28 = Text für \N" & vbCrLf _
        & "FarbenBedeutung29 = Text für \O" & vbCrLf _
        & "FarbenBedeutung30 = Text für \P" & vbCrLf _
        & "FarbenBedeutung31 = Text für \Q" & vbCrLf _
        & "FarbenBedeutung32 = Text für \R" & vbCrLf _
        & "FarbenBedeutung33 = Text für \S" & vbCrLf _
        & "FarbenBedeutung34 = Text für \T" & vbCrLf _
        & "FarbenBedeutung35 = Text für \U" & vbCrLf _
        & "FarbenBedeutung36 = Text für \V" & vbCrLf _
        & "FarbenBedeutung37 = Text für \W" & vbCrLf _
        & "FarbenBedeutung38 = Text für \X" & vbCrLf _
        & "FarbenBedeutung39 = Text für \Y" & vbCrLf _
        & "FarbenBedeutung40 = Text für \Z" & vbCrLf _
        & "FarbenBedeutung41 = aktueller Block" & vbCrLf _
        & "FarbenCode1 = AusserAZ" & vbCrLf _
        & "FarbenCode2 = Freitermin" & vbCrLf _
        & "FarbenCode3 = unvollständig" & vbCrLf _
        & "FarbenCode4 = 15'" & vbCrLf _
        & "FarbenCode5 = 20'" & vbCrLf _
        & "FarbenCode6 = 25'" & vbCrLf _
        & "FarbenCode7 = 30'" & vbCrLf _
        & "FarbenCode8 = 40'" & vbCrLf _
        & "FarbenCode9 = 45'" & vbCrLf _
        & "FarbenCode10 = 50'" & vbCrLf _
        & "FarbenCode11 = 60'" & vbCrLf _
        & "FarbenCode12 = 90'" & vbCrLf _
        & "FarbenCode13 = krumme'" & vbCrLf _
        & "FarbenCode14 = Reha-Termin" & vbCrLf _
        & "FarbenCode15 = \A" & vbCrLf _
        & "FarbenCode16 = \B" & vbCrLf _
        & "FarbenCode17 = \C" & vbCrLf _
        & "FarbenCode18 = \D" & vbCrLf _
        & "FarbenCode19 = \E" & vbCrLf _
        & "FarbenCode20 = \F" & vbCrLf _
        & "FarbenCode21 = \G" & vbCrLf _
        & "FarbenCode22 = \H" & vbCrLf _
        & "FarbenCode23 = \I" & vbCrLf _
        & "FarbenCode24 = \J" & vbCrLf _
        & "FarbenCode25 = \K" & vbCrLf _
        & "FarbenCode26 = \L" & vbCrLf _
        & "FarbenCode27 = \M" & vbCrLf _
        & "FarbenCode28 = \N" & vbCrLf _
        & "FarbenCode29 = \O" & vbCrLf _
        & "FarbenCode30 = \P" & vbCrLf _
        & "FarbenCode31 = \Q" & vbCrLf _
        & "FarbenCode32 = \R" & vbCrLf _
        & "FarbenCode33 = \S" & vbCrLf _
        & "FarbenCode34 = \T" & vbCrLf _
        & "FarbenCode35 = \U" & vbCrLf _
        & "FarbenCode36 = \V" & vbCrLf _
        & "FarbenCode37 = \W" & vbCrLf _
        & "FarbenCode38 = \X" & vbCrLf _
        & "FarbenCode39 = \Y" & vbCrLf _
        & "FarbenCode40 = \Z" & vbCrLf _
        & "FarbenCode41 = Block geklickt" & vbCrLf _
        & "FarbenDefaults = 5" & vbCrLf _
        & "FarbenDefaultNamen1 = Neutral" & vbCrLf _
        & "FarbenDefaultNamen2 = OpenSea" & vbCrLf _
        & "FarbenDefaultNamen3 = Freak" & vbCrLf _
        & "FarbenDefaultNamen4 = Sundown" & vbCrLf _
        & "FarbenDefaultNamen5 = Diskret" & vbCrLf _
        & vbCrLf _
        & "[Neutral]" & vbCrLf _
        & "AusserAZ = 204,255,255,0,0,0" & vbCrLf _
        & "Freitermin = 255,0,0,0,0,0" & vbCrLf _
        & "unvollst = 255,102,153,102,0,0" & vbCrLf _
        & "15min = 102,255,102,0,0,0" & vbCrLf _
        & "20min = 255,255,0,0,51,255" & vbCrLf _
        & "25min = 204,0,204,255,255,255" & vbCrLf _
        & "30min = 0,255,51,0,0,0" & vbCrLf _
        & "40min = 51,51,255,255,255,51" & vbCrLf _
        & "45min = 204,204,204,0,0,0" & vbCrLf _
        & "50min = 204,204,204,0,0,0" & vbCrLf _
        & "60min = 204,204,204,0,0,0" & vbCrLf _
        & "90min = 204,204,204,0,0,0" & vbCrLf _
        & "unbekmin = 255,204,255,0,0,0" & vbCrLf _
        & "Rehapat = 153,0,153,255,255,0" & vbCrLf _
        & "ColA = 102,102,102,255,255,255" & vbCrLf _
        & "ColB = 102,102,102,255,255,255" & vbCrLf _
        & "ColC = 102,102,102,255,255,255" & vbCrLf _
        & "ColD = 102,102,102,255,255,255" & vbCrLf _
        & "ColE = 102,102,102,255,255,255" & vbCrLf _
        & "ColF = 102,102,102,255,255,255" & vbCrLf _
        & "ColG = 102,102,102,255,255,255" & vbCrLf _
        & "ColH = 0,204,0,255,255,255" & vbCrLf _
        & "ColI = 0,204,0,255,255,255" & vbCrLf _
        & "ColJ = 0,204,0,255,255,255" & vbCrLf _
        & "ColK = 0,204,0,255,255,255" & vbCrLf _
        & "ColL = 0,204,0,255,255,255" & vbCrLf _
        & "ColM = 0,153,255,0,0,0" & vbCrLf _
        & "ColN = 0,204,0,255,255,255" & vbCrLf _
        & "ColO = 0,204,0,255,255,255" & vbCrLf _
        & "ColP = 0,204,0,255,255,255" & vbCrLf _
        & "ColQ = 0,204,0,255,255,255" & vbCrLf _
        & "ColR = 0,153,255,0,0,0" & vbCrLf _
        & "ColS = 0,204,0,255,255,255" & vbCrLf _
        & "ColT = 0,204,0,255,255,255" & vbCrLf _
        & "ColU = 0,204,0,255,255,255" & vbCrLf _
        & "ColV = 0,204,0,255,255,255" & vbCrLf _
        & "ColW = 0,153,255,0,0,0" & vbCrLf _
        & "ColX = 0,204,0,255,255,255" & vbCrLf _
        & "ColY = 0,204,0,255,255,255" & vbCrLf _
        & "ColZ = 0,153,255,0,0,0" & vbCrLf _
        & "aktBlock = 0,0,0,255,255,255" & vbCrLf _
        & vbCrLf _
        & "[OpenSea]" & vbCrLf _
        & "AusserAZ = 204,204,204,0,0,204" & vbCrLf _
        & "Freitermin = 255,0,0,0,0,102" & vbCrLf _
        & "unvollst = 255,255,102,51,153,255" & vbCrLf _
        & "15min = 153,204,255,51,51,51" & vbCrLf _
        & "20min = 102,153,255,51,51,51" & vbCrLf _
        & "25min = 51,102,255,0,0,0" & vbCrLf _
        & "30min = 0,51,255,255,255,0" & vbCrLf _
        & "40min = 0,0,204,255,255,255" & vbCrLf _
        & "45min = 0,0,102,255,255,255" & vbCrLf _
        & "50min = 102,255,255,0,0,0" & vbCrLf _
        & "60min = 0,204,255,0,0,0" & vbCrLf _
        & "90min = 0,153,153,0,0,0" & vbCrLf _
        & "unbekmin = 204,0,204,255,255,255" & vbCrLf _
        & "Rehapat = 0,102,102,153,255,255" & vbCrLf _
        & "ColA = 102,255,204,204,0,0" & vbCrLf _
        & "ColB = 102,153,255,0,51,51" & vbCrLf _
        & "ColC = 0,153,153,255,255,255" & vbCrLf _
        & "ColD = 0,0,204,255,102,102" & vbCrLf _
        & "ColE = 0,0,204,255,255,0" & vbCrLf _
        & "ColF = 51,255,102,0,0,0" & vbCrLf _
        & "ColG = 0,51,51,0,204,204" & vbCrLf _
        & "ColH = 204,204,255,0,0,0" & vbCrLf _
        & "ColI = 204,204,255,0,0,0" & vbCrLf _
        & "ColJ = 204,204,255,0,0,0" & vbCrLf _
        & "ColK = 204,204,255,0,0,0" & vbCrLf _
        & "ColL = 204,204,255,0,0,0" & vbCrLf _
        & "ColM = 255,51,255,255,255,255" & vbCrLf _
        & "ColN = 204,204,255,0,0,0" & vbCrLf _
        & "ColO = 204,204,255,0,0,0" & vbCrLf _
        & "ColP = 204,204,255,0,0,0" & vbCrLf _
        & "ColQ = 204,204,255,0,0,0" & vbCrLf _
        & "ColR = 204,204,255,0,0,0" & vbCrLf _
        & "ColS = 204,204,255,0,0,0" & vbCrLf _
        & "ColT = 204,204,255,0,0,0" & vbCrLf _
        & "ColU = 204,204,255,0,0,0" & vbCrLf _
        & "ColV = 204,204,255,0,0,0" & vbCrLf _
        & "ColW = 204,204,255,0,0,0" & vbCrLf _
        & "ColX = 204,204,255,0,0,0" & vbCrLf _
        & "ColY = 204,204,255,0,0,0" & vbCrLf _
        & "ColZ = 204,204,255,0,0,0" & vbCrLf _
        & "aktBlock = 255,255,255,255,51,51" & vbCrLf _
        & vbCrLf _
        & "[Freak]" & vbCrLf _
        & "AusserAZ = 255,255,255,255,0,204" & vbCrLf _
        & "Freitermin = 255,0,0,0,0,0" & vbCrLf _
        & "unvollst = 255,255,0,0,204,0" & vbCrLf _
        & "15min = 51,255,255,0,0,0" & vbCrLf _
        & "20min = 153,0,153,255,255,255" & vbCrLf _
        & "25min = 51,0,204,255,204,0" & vbCrLf _
        & "30min = 255,0,102,255,255,255" & vbCrLf _
        & "40min = 153,255,153,0,0,0" & vbCrLf _
        & "45min = 102,102,0,255,255,255" & vbCrLf _
        & "50min = 102,102,255,255,255,255" & vbCrLf _
        & "60min = 51,255,51,0,0,0" & vbCrLf _
        & "90min = 255,255,102,0,0,0" & vbCrLf _
        & "unbekmin = 153,0,153,153,255,204" & vbCrLf _
        & "Rehapat = 0,102,102,255,255,0" & vbCrLf _
        & "ColA = 102,255,204,204,0,0" & vbCrLf _
        & "ColB = 102,153,255,0,51,51" & vbCrLf _
        & "ColC = 0,153,153,255,255,255" & vbCrLf _
        & "ColD = 0,0,204,255,102,102" & vbCrLf _
        & "ColE = 0,0,204,255,255,0" & vbCrLf _
        & "ColF = 51,255,102,0,0,0" & vbCrLf _
        & "ColG = 0,51,51,0,204,204" & vbCrLf _
        & "ColH = 204,204,255,0,0,0" & vbCrLf _
        & "ColI = 204,204,255,0,0,0" & vbCrLf _
        & "ColJ = 204,204,255,0,0,0" & vbCrLf _
        & "ColK = 204,204,255,0,0,0" & vbCrLf _
        & "ColL = 204,204,255,0,0,0" & vbCrLf _
        & "ColM = 255,51,255,255,255,255" & vbCrLf _
        & "ColN = 204,204,255,0,0,0" & vbCrLf _
        & "ColO = 204,204,255,0,0,0" & vbCrLf _
        & "ColP = 204,204,255,0,0,0" & vbCrLf _
        & "ColQ = 204,204,255,0,0,0" & vbCrLf _
        & "ColR = 204,204,255,0,0,0" & vbCrLf _
        & "ColS = 204,204,255,0,0,0" & vbCrLf _
        & "ColT = 204,204,255,0,0,0" & vbCrLf _
        & "ColU = 204,204,255,0,0,0" & vbCrLf _
        & "ColV = 204,204,255,0,0,0" & vbCrLf _
        & "ColW = 204,204,255,0,0,0" & vbCrLf _
        & "ColX = 204,204,255,0,0,0" & vbCrLf _
        & "ColY = 204,204,255,0,0,0" & vbCrLf _
        & "ColZ = 204,204,255,0,0,0" & vbCrLf _
        & "aktBlock = 255,255,255,255,51,51" & vbCrLf _
        & vbCrLf _
        & "[Sundown]" & vbCrLf _
        & "AusserAZ = 255,255,0,255,0,51" & vbCrLf _
        & "Freitermin = 255,0,0,255,255,255" & vbCrLf _
        & "unvollst = 153,255,0,0,0,0" & vbCrLf _
        & "15min = 255,204,102,0,0,0" & vbCrLf _
        & "20min = 204,255,0,0,0,0" & vbCrLf _
        & "25min = 204,0,204,0,0,0" & vbCrLf _
        & "30min = 255,102,102,0,0,0" & vbCrLf _
        & "40min = 204,0,51,255,255,255" & vbCrLf _
        & "45min = 153,153,255,0,0,0" & vbCrLf _
        & "50min = 51,51,255,255,255,255" & vbCrLf _
        & "60min = 153,0,255,255,255,255" & vbCrLf _
        & "90min = 102,0,102,255,255,255" & vbCrLf _
        & "unbekmin = 153,0,51,255,255,255" & vbCrLf _
        & "Rehapat = 0,153,102,255,255,102" & vbCrLf _
        & "ColA = 102,255,204,204,0,0" & vbCrLf _
        & "ColB = 102,153,255,0,51,51" & vbCrLf _
        & "ColC = 0,153,153,255,255,255" & vbCrLf _
        & "ColD = 0,0,204,255,102,102" & vbCrLf _
        & "ColE = 0,0,204,255,255,0" & vbCrLf _
        & "ColF = 51,255,102,0,0,0" & vbCrLf _
        & "ColG = 0,51,51,0,204,204" & vbCrLf _
        & "ColH = 204,204,255,0,0,0" & vbCrLf _
        & "ColI = 204,204,255,0,0,0" & vbCrLf _
        & "ColJ = 204,204,255,0,0,0" & vbCrLf _
        & "ColK = 204,204,255,0,0,0" & vbCrLf _
        & "ColL = 204,204,255,0,0,0" & vbCrLf _
        & "ColM = 255,51,255,255,255,255" & vbCrLf _
        & "ColN = 204,204,255,0,0,0" & vbCrLf _
        & "ColO = 204,204,255,0,0,0" & vbCrLf _
        & "ColP = 204,204,255,0,0,0" & vbCrLf _
        & "ColQ = 204,204,255,0,0,0" & vbCrLf _
        & "ColR = 204,204,255,0,0,0" & vbCrLf _
        & "ColS = 204,204,255,0,0,0" & vbCrLf _
        & "ColT = 204,204,255,0,0,0" & vbCrLf _
        & "ColU = 204,204,255,0,0,0" & vbCrLf _
        & "ColV = 204,204,255,0,0,0" & vbCrLf _
        & "ColW = 204,204,255,0,0,0" & vbCrLf _
        & "ColX = 204,204,255,0,0,0" & vbCrLf _
        & "ColY = 204,204,255,0,0,0" & vbCrLf _
        & "ColZ = 204,204,255,0,0,0" & vbCrLf _
        & "aktBlock = 255,255,255,255,51,51" & vbCrLf _
        & vbCrLf _
        & "[UserFarben]" & vbCrLf _
        & "AusserAZ = 139,136,136,255,255,255" & vbCrLf _
        & "Freitermin = 255,0,0,0,0,102" & vbCrLf _
        & "unvollst = 255,204,204,0,0,0" & vbCrLf _
        & "15min = 153,0,153,255,255,255" & vbCrLf _
        & "20min = 255,255,255,0,0,0" & vbCrLf _
        & "25min = 218,210,210,1,1,1" & vbCrLf _
        & "30min = 102,255,255,0,0,0" & vbCrLf _
        & "40min = 0,51,255,255,255,255" & vbCrLf _
        & "45min = 0,153,102,255,255,255" & vbCrLf _
        & "50min = 102,204,0,0,0,0" & vbCrLf _
        & "60min = 0,102,0,255,255,255" & vbCrLf _
        & "90min = 0,153,153,255,255,255" & vbCrLf _
        & "unbekmin = 204,0,204,255,255,255" & vbCrLf _
        & "Rehapat = 255,255,0,0,0,0" & vbCrLf _
        & "ColA = 102,255,204,204,0,0" & vbCrLf _
        & "ColB = 102,153,255,0,51,51" & vbCrLf _
        & "ColC = 0,153,153,255,255,255" & vbCrLf _
        & "ColD = 0,0,204,255,102,102" & vbCrLf _
        & "ColE = 0,0,204,255,255,0" & vbCrLf _
        & "ColF = 51,255,102,0,0,0" & vbCrLf _
        & "ColG = 0,51,51,0,204,204" & vbCrLf _
        & "ColH = 204,204,255,0,0,0" & vbCrLf _
        & "ColI = 204,204,255,0,0,0" & vbCrLf _
        & "ColJ = 204,204,255,0,0,0" & vbCrLf _
        & "ColK = 204,204,255,0,0,0" & vbCrLf _
        & "ColL = 204,204,255,0,0,0" & vbCrLf _
        & "ColM = 255,51,255,255,255,255" & vbCrLf _
        & "ColN = 204,204,255,0,0,0" & vbCrLf _
        & "ColO = 204,204,255,0,0,0" & vbCrLf _
        & "ColP = 204,204,255,0,0,0" & vbCrLf _
        & "ColQ = 204,204,255,0,0,0" & vbCrLf _
        & "ColR = 204,204,255,0,0,0" & vbCrLf _
        & "ColS = 204,204,255,0,0,0" & vbCrLf _
        & "ColT = 204,204,255,0,0,0" & vbCrLf _
        & "ColU = 204,204,255,0,0,0" & vbCrLf _
        & "ColV = 204,204,255,0,0,0" & vbCrLf _
        & "ColW = 204,204,255,0,0,0" & vbCrLf _
        & "ColX = 204,204,255,0,0,0" & vbCrLf _
        & "ColY = 204,204,255,0,0,0" & vbCrLf _
        & "ColZ = 204,204,255,0,0,0" & vbCrLf _
        & "aktBlock = 255,255,255,255,51,51" & vbCrLf _
        & vbCrLf _
        & "[Diskret]" & vbCrLf _
        & "AusserAZ = 139,136,136,255,255,255" & vbCrLf _
        & "Freitermin = 0,255,0,0,0,102" & vbCrLf _
        & "unvollst = 255,204,204,0,0,0" & vbCrLf _
        & "15min = 255,255,255,0,0,0" & vbCrLf _
        & "20min = 255,255,255,0,0,0" & vbCrLf _
        & "25min = 255,255,255,0,0,0" & vbCrLf _
        & "30min = 255,255,255,0,0,0" & vbCrLf _
        & "40min = 255,255,255,0,0,0" & vbCrLf _
        & "45min = 255,255,255,0,0,0" & vbCrLf _
        & "50min = 255,255,255,0,0,0" & vbCrLf _
        & "60min = 255,255,255,0,0,0" & vbCrLf _
        & "90min = 255,255,255,0,0,0" & vbCrLf _
        & "unbekmin = 255,255,255,0,0,0" & vbCrLf _
        & "Rehapat = 255,255,0,0,0,0" & vbCrLf _
        & "ColA = 102,255,204,204,0,0" & vbCrLf _
        & "ColB = 102,153,255,0,51,51" & vbCrLf _
        & "ColC = 0,153,153,255,255,255" & vbCrLf _
        & "ColD = 0,0,204,255,102,102" & vbCrLf _
        & "ColE = 0,0,204,255,255,0" & vbCrLf _
        & "ColF = 255,0,0,255,255,255" & vbCrLf _
        & "ColG = 0,51,51,0,204,204" & vbCrLf _
        & "ColH = 0,0,255,255,255,255" & vbCrLf _
        & "ColI = 204,204,255,0,0,0" & vbCrLf _
        & "ColJ = 204,204,255,0,0,0" & vbCrLf _
        & "ColK = 204,204,255,0,0,0" & vbCrLf _
        & "ColL = 204,204,255,0,0,0" & vbCrLf _
        & "ColM = 255,51,255,255,255,255" & vbCrLf _
        & "ColN = 204,204,255,0,0,0" & vbCrLf _
        & "ColO = 204,204,255,0,0,0" & vbCrLf _
        & "ColP = 204,204,255,0,0,0" & vbCrLf _
        & "ColQ = 204,204,255,0,0,0" & vbCrLf _
        & "ColR = 204,204,255,0,0,0" & vbCrLf _
        & "ColS = 0,0,255,255,255,0" & vbCrLf _
        & "ColT = 204,204,255,0,0,0" & vbCrLf _
        & "ColU = 204,204,255,0,0,0" & vbCrLf _
        & "ColV = 204,204,255,0,0,0" & vbCrLf _
        & "ColW = 204,204,255,0,0,0" & vbCrLf _
        & "ColX = 204,204,255,0,0,0" & vbCrLf _
        & "ColY = 204,204,255,0,0,0" & vbCrLf _
        & "ColZ = 204,204,255,0,0,0" & vbCrLf _
        & "aktBlock = 255,255,255,255,51,51" & vbCrLf

    ''' <summary>
    ''' Returns the value of pKey in section pSektion of the built-in table as a string, or "" when
    ''' the key is absent. No return type is declared, so the function returns Object. Example:
    ''' ("Neutral", "15min") gives "102,255,102,0,0,0", and ("Terminkalender", "FarbenDefaults")
    ''' gives the text "5", not a number.
    ''' </summary>
    Public Function GetDefault_ColorINI(pSektion As String, pKey As String)
        ' VB's = treats Nothing like an empty string, so both Nothing and "" select the Diskret
        ' scheme. Example: ("", "ColH") returns Diskret's "0,0,255,255,255,255" rather than
        ' Neutral's "0,204,0,255,255,255".
        If pSektion = String.Empty Then pSektion = "Diskret" ' Defaults

        ' An exception from parsing or from the lookup goes to the Catch below instead of reaching
        ' the caller.
        Try
            Dim parser As StringIniParser
            Dim data As IniData
            ' sOK is the only value this function returns.
            Dim sOK As String

            ' Each call creates a new parser and parses the whole constant afresh, because no
            ' parsed data is kept in the module. Repeated calls therefore repeat the full parse.
            parser = New StringIniParser
            ' The parse reads only the constant in memory, so a color.ini file on disk has no
            ' effect on what this function returns.
            data = parser.ParseString(cColorIni)

            ' The section and key matching is done by IniParser. Option Compare Text does not
            ' affect that matching, because it governs only VB's own string operators, so the If
            ' tests below are the only case-insensitive comparisons here.
            sOK = data.Item(pSektion).Item(pKey)
            ' Only a Nothing result is replaced. A key that exists with an empty value is returned
            ' as it is.
            If sOK Is Nothing Then
                ' Calendar metadata has no fallback. For example, ("Terminkalender",
                ' "FarbenNamen42") returns "" because the indices stop at FarbenAnzahl = 41. With
                ' Option Compare Text, "terminkalender" also passes this test.
                If pSektion = "Terminkalender" Then
                    sOK = ""
                ElseIf (pSektion = "Neutral" Or pSektion = "OpenSea" Or pSektion = "Freak" _
                            Or pSektion = "Sundown" Or pSektion = "Diskret" Or pSektion = "UserFarben") Then
                    ' A key missing from any of the six scheme sections named here yields ""
                    ' instead of borrowing Neutral's value, so one scheme does not take colors
                    ' from another. A new scheme section must be added to this list for it to get
                    ' the same treatment.
                    sOK = ""
                Else
                    ' Any other section name reads the same key from [Neutral], which makes
                    ' Neutral the base scheme for names outside the listed seven.
                    sOK = data.Item("Neutral").Item(pKey)
                    ' A key absent from Neutral too ends as "", so this branch does not return
                    ' Nothing either.
                    If sOK Is Nothing Then sOK = ""
                End If
            End If
            ' On this path the result is a String whichever branch ran. Nothing reaches the caller
            ' only through the Catch path.
            Return sOK

        Catch ex As Exception
            ' The exception is passed to ErrorLogging with 0, TraceEventType.Error and message-box
            ' button and icon values, and it is not rethrown. The function then reaches End
            ' Function without a Return, so the caller receives Nothing instead of a color string.
            ErrorLogging(ex, 0, TraceEventType.Error, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try


    End Function

    '=========================================================================================
    Public Sub Copy_Color_ini()
        '=========================================================================================
        iniSchreiben("color.ini", "COPY_COLOR_INI", "", cColorIni)
    End Sub
End Module
