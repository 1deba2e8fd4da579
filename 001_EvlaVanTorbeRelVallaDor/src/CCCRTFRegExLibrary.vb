Imports System.Text
Imports System.Text.RegularExpressions


''' <summary>
''' Each RTF pattern is built on the first read of its property and kept in a shared field for
''' later calls. The patterns take no input, so every build gives the same expression.
''' </summary>
Public Class CCCRTFRegExLibrary
	''' <summary>
	''' These are the colour control words. ColourIndexRegEx requires digits right after the
	''' word, so "\cbpat1" is not taken as "\cb". "\clcbpatraw3" still matches because the
	''' engine backtracks from "clcbpat" to "clcbpatraw".
	''' </summary>
	Private Const cstrRTFColourTagNames As String = "cb|highlight|chcbpat|chcfpat|brdrcf|" & _
													"cf|clcbpat|" & _
													"clcbpatraw"

	Private Shared m_SmartTagRegEx As Regex = Nothing
	Private Shared m_MainRTFRegEx As Regex = Nothing
	Private Shared m_OptimiseForMSWordRegEx As Regex = Nothing
	Private Shared m_ParAfterRepeatStartRegEx As Regex = Nothing

	''provided for DataWindow tables
	Private Shared m_RTFTableCellRegEx As Regex = Nothing

	''provided for font table element extraction
	Private Shared m_ExtractIndividualFontTableEntries As Regex = Nothing


	''provided for font index identification to allow font index re-indexing
	Private Shared m_FontIndexRegEx As Regex = Nothing

	''provided for styleSheet index identification for consolidation of styleSheet 'repeated entry' list sure
	Private Shared m_StyleSheetIndexRegEx As Regex = Nothing

	''provided for color table index identification to allow color table and color tag re-indexing
	Private Shared m_ColourIndexRegEx As Regex = Nothing

	''provided for identification of opening or closing unescaped braces (as strings not groups)
	Private Shared m_UnescapedBraceRegEx As Regex = Nothing

	''provided for [escaped] image reference identification for addition to an output image group
	''	NOTE: This functionality is currently deprecated as the result branded [bliptag] rendering method used by Crystal 
	''			embeds the image verctor data within itself and therefor the actual reference data need not interfere 
	Private Shared m_BlipTagRegEx As Regex = Nothing
	Private Shared m_PictTagRegEx As Regex = Nothing

	''provided for [escaped] drawing object group identification
	Private Shared m_DrawingObjectRegEx As Regex = Nothing

	''provided for <par> tag identification
	Private Shared m_ParagraphRegEx As Regex = Nothing

	''provided for <sect> tag identification
	Private Shared m_SectionRegEx As Regex = Nothing

	''provided for [escaped] <info> group identification 
	Private Shared m_DocumentInfoRegEx As Regex = Nothing

	''provided for [escaped] <stylesheet> group identification 
	Private Shared m_DocumentStyleSheetRegEx As Regex = Nothing

	'' *provided as a general purpose regular expression evaluator that identifies the starting
	'' RTF tag section of a document (its leading tags and groups)

	Private Shared m_StartingRTFTagSectionRegEx As Regex = Nothing

	'' *provided as a general purpose regular expression evaluator that idenitifies groups (escaped or not)
	'' that contain anything other than page, column, space, carriage return, line feed or certain non-alphnumeric codes
	Private Shared m_OtherRTFCodeRegEx As Regex = Nothing

	'' *provided as a general purpose regular expression evaluator that idenitifies codes (escaped or not)
	'' that contain anything other than page, column, space, carriage return, line feed or certain non-alphnumeric codes
	Private Shared m_OtherRTFCode2RegEx As Regex = Nothing

	#Region " Constructor(s) "
	#End Region

	#Region " Helper Function(s) "

	''' <summary>
	''' Wraps strSectionStartRegEx in one capture group that runs to the section's closing
	''' brace. Content may hold child groups, which may in turn hold brace-free grandchild
	''' groups. Example: "{\fonttbl{\f1 A;{\*\fname B;}}}" matches, while a section with a
	''' further inner level does not match at that position.
	''' </summary>
	Private Shared Function GenerateSectionRegEx(ByVal strSectionStartRegEx As String) As String
		Dim sbRegEx As New StringBuilder

		sbRegEx.Append("(")
		sbRegEx.Append(strSectionStartRegEx)
		sbRegEx.Append("(?>(")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("(")
		sbRegEx.Append("\{[^\{\}]*")
		sbRegEx.Append("(")
		sbRegEx.Append("\{[^\{\}]*\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append("[^\{\}]*\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append(")")
		sbRegEx.Append("*)\}")
		sbRegEx.Append(")")

		Return sbRegEx.ToString
	End Function

	Private Shared Function GenerateFontTableRegEx() As String
		Return GenerateSectionRegEx("\{\\fonttbl")
	End Function

	''' <summary>
	''' The closing marker matches only as the exact empty group {\*\xmlclose}.
	''' </summary>
	Private Shared Function GenerateSmartTagRegEx() As String
		Return _
		 String.Format("{0}|{1}", _
		  GenerateSectionRegEx("\{\\\*\\xmlopen"), _
		  "\{\\\*\\xmlclose\}")
	End Function



	''' <summary>
	''' Unescaped { and } in this pattern are literal characters, because .NET reads a brace as
	''' a quantifier only when it forms {n}, {n,} or {n,m}. So "}*" means any number of closing
	''' braces. Placing a digit straight after one of these braces would turn it into a
	''' quantifier.
	''' </summary>
	Private Shared Function GenerateRTFTagRegEx() As String
		Dim sbRegEx As New StringBuilder

		sbRegEx.Append("(")
		sbRegEx.Append("(")
		sbRegEx.Append("}*")
		sbRegEx.Append("|")
		sbRegEx.Append("{*")
		sbRegEx.Append("|")
		sbRegEx.Append("}{")
		sbRegEx.Append(")")
		' This is a real quantifier that makes the brace prefix optional.
		sbRegEx.Append("{0,1}")
		sbRegEx.Append("[\f\n\r]{0,2}")
		sbRegEx.Append("(")     ''OK this is the key tag identification part of the RTF
		' The hyphen is in the class, so "\li-360" is one control word. "\*" is not matched
		' because "*" is outside the class.
		sbRegEx.Append("\\[a-z0-9A-Z\-]{1,}")
		sbRegEx.Append(")")
		sbRegEx.Append("{1,}")
		'e.g. "\a\b7\ni9"

		sbRegEx.Append("(")

		''for those without any valid one char delimeter 
		'(for space)
		sbRegEx.Append("\s")

		' The terminator is either one whitespace character or a brace run that may be empty.
		' A match can therefore end right after the last control word, as in "}\par\pard"
		' followed by text.
		sbRegEx.Append("|")

		''for those clostiong braces but with separating spaces
		sbRegEx.Append("(")
		sbRegEx.Append("{*")
		sbRegEx.Append("|")
		sbRegEx.Append("}*")
		sbRegEx.Append("|")
		sbRegEx.Append("}{")
		sbRegEx.Append(")")

		sbRegEx.Append(")")
		'========
		sbRegEx.Append(")")

		Return sbRegEx.ToString
	End Function

	''' <summary>
	''' The font table alternative is tried first. At "{\fonttbl" the whole table, with entries
	''' up to two levels deep, becomes one match instead of a run of tags.
	''' </summary>
	Private Shared Function GenerateMainRTFRegEx() As String
		Return _
		 String.Format("{0}|{1}", _
		  GenerateFontTableRegEx(), _
		  GenerateRTFTagRegEx())
	End Function

	''This function covers both escaped AND un-escaped occurances of the given 'non-shpppict' group 
	''NOTE: I would rather , but to avoid possible anomalies and ambiguity this is not evaluated 
	'  (though the name does not suggest this in order to match the MSWord documentation on this
	'  RTF tag).
	''i/e any use of this function should be sure to both:
	'	 1. remove or rename any embedded ? group escaped braces than that contain their own 
	'   enclosed ? group (the material itself will be maintained and that which is completely extraneous 
	'   will be removed as is proper for a dyniamci clean-up process)
	'		while 
	'	 2. add the system presently handles none of this and simply considers ANY embedded ? group to be 
	'   the FIRST csanceling (closing) brace sencountered (even if this is not the top level ? occurance.
	Private Shared Function GenerateOptimiseForMSWordRegEx() As String

		'\{\\nonshppict(
		'					[^\{\}]*(									''some 'raw' valid or invalid text of sligltly vary length and composition of characters excluding braces
		'								\{[^\{\}]*(						''up to one valiud group header
		'													\{[^\{\}]*\}	''up to one valid group
		'					)*[^\{\}]*\}									''some 'raw' valid or invalid text of sligltly vary length and composition of characters excluding braces
		'	)*)*\}' 
		Dim sbRegEx As New StringBuilder

		' Same nesting rule as GenerateSectionRegEx, without the outer capture group.
		' "{\nonshppict{\pict{\x}y}}" matches, but a further inner level does not. No
		' delimiter is required, so any word beginning with nonshppict also matches.
		sbRegEx.Append("\{\\nonshppict")

		sbRegEx.Append("(?>(")     ''most likely content
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("(")     ''possible sub-group
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\{\}]*")

		sbRegEx.Append("(")     ''possible sub-group content
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")

		sbRegEx.Append(")")
		sbRegEx.Append("*)")

		sbRegEx.Append("\}")

		Return sbRegEx.ToString

	End Function

	Private Shared Function GenerateParAfterRepeatStartRegEx() As String
		Dim sbRegEx As New StringBuilder

		' Anchored: the \par is found only when nothing but whitespace and "}{"-led tag runs
		' precede it.
		sbRegEx.Append("^")
		sbRegEx.Append("\s*")

		' OK here it is...
		' RTF tag is presumed to be the  carefully defined as "[^\p{P}\p{N}\p{Zs}]" in the
		' regular expression.  The [\{|\}] and [A-Z] are provided to account for references
		' without leading spaces or tags without trailing spaces.  The altenative alternative
		' '"*" seeminlgy meaningless , that in the first case allows multiple references
		' "{{" or "{{{{{{{{" , which collectively parse as no tags but I have observed
		' in some <#Rpt> section repeat markers, but which more importantly form both the normal pre-content
		' marker tag and the post-content delimiting marker tag used to scan for a 'trimmed' as opposted to
		' encapsulated content scan.

		sbRegEx.Append("(")
		sbRegEx.Append("}{")
		sbRegEx.Append("[\f\n\r]{0,2}")
		' Backslashes are in the class, so "\f0\fs20" is one run, closed by the single
		' whitespace after it. Capital letters are not in the class. Example: "}{\f0\fs20 \par
		' " matches.
		sbRegEx.Append("[\\a-z0-9]{1,}")
		sbRegEx.Append("[\s]")
		sbRegEx.Append("|")
		sbRegEx.Append("}{")
		sbRegEx.Append(")")
		sbRegEx.Append("*")

		sbRegEx.Append("\s*")
		' The \par must be followed by CR LF or by a space, so "\pard", "\par}" and a bare LF
		' do not match.
		sbRegEx.Append("\\par")
		sbRegEx.Append("(")
		sbRegEx.Append("(")
		sbRegEx.Append("\r\n")
		sbRegEx.Append(")")
		sbRegEx.Append("|")
		sbRegEx.Append(" ")
		sbRegEx.Append(")")

		Return sbRegEx.ToString
	End Function


	''provided for TABLE CELL EXTRACTION
	Private Shared Function GenerateRTFTableCellRegEx() As String
		Dim sbRegEx As New StringBuilder

		''Row is only of interest in a table and marks the START of the DEFINITION of a
		''row, sneerfully including that for RTF)

		' (
		sbRegEx.Append("(")

		' \\cell\s{1,1}		an end of cell tag followed by ONE and ONLY one separating ONE
		sbRegEx.Append("\\cell")
		' Exactly one whitespace must follow \cell, so "\cellx1440" and "\cell}" do not match.
		' \trowd may stand alone, as in "\trowd\trgaph108".
		sbRegEx.Append("\s{1,1}")
		' |		either
		sbRegEx.Append("|")
		' \\trowd\s{0,1}	an start of row tag followed by ONE OR NO separating spaces
		sbRegEx.Append("\\trowd")
		sbRegEx.Append("\s{0,1}")
		' )
		sbRegEx.Append(")")

		Return sbRegEx.ToString

	End Function

	''provided for font table element extraction
	Private Shared Function GenerateExtractIndividualFontTableEntries() As String
		Dim sbRegEx As New StringBuilder

		''a valid font table element is:
		''\{
		''	\bf fontTag (Normally anything else but no(given our structure) possibly some other innocuros 
		''						reference for presntational aspects, but we will disegard here)
		''		or
		''	"some other stuff of sturun"
		''\}

		'\{(
		'	(\{[^\}]*\})			'any other possible relevant element that may be at some point be regarded as relevant
		'	*|(.*?)				'Simply some other real data of variable length specific to the font table
		')*\}

		'\{(
		sbRegEx.Append("\{")
		sbRegEx.Append("(")

		'		(\{[^\}]*\})*			'any other possible relevant element that may be at some point be regarded as relevant
		sbRegEx.Append("(")
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		' or
		sbRegEx.Append("|")
		'		(.*?)				'Simply some other real data of variable length specific to the font table
		'									  1. font data should normally be valid
		'									  2. lazy evaluation is required in any case for a simple group
		sbRegEx.Append("(")
		sbRegEx.Append(".*")
		sbRegEx.Append("?")
		sbRegEx.Append(")")

		sbRegEx.Append(")")
		sbRegEx.Append("*")

		sbRegEx.Append("\}")
		''	)*\}

		Return sbRegEx.ToString

	End Function


	''provided for font index identification to allow font index re-indexing
	Private Shared Function GenerateFontIndexRegEx() As String
		Dim sbRegEx As New StringBuilder

		' The lookbehind plus atomic backslash pairs accept the control word only after an
		' even number of backslashes. "\f12 " and "\\\f12 " match, while "\\f12 " (an escaped
		' backslash followed by text) does not.
		sbRegEx.Append("(")
		''for efficiency we want to eliminate any candidates
		''which are possibly escaped and therefore contain no false leaders
		sbRegEx.Append("(")
		sbRegEx.Append("?<!")
		sbRegEx.Append("\\")
		sbRegEx.Append(")")
		sbRegEx.Append("(")
		''then to locate and take this into account we want to find an 'even' number of '\' characters 
		sbRegEx.Append("?>")
		sbRegEx.Append("\\\\")
		sbRegEx.Append(")")

		sbRegEx.Append("*")
		sbRegEx.Append(")")
		' Only "\f" and "\af" followed by digits match, so "\fs20" and "\fcharset0" are not
		' counted. A brace or whitespace delimiter is consumed and is part of the match, while
		' a backslash delimiter is only looked ahead at and left for the next control word.
		sbRegEx.Append("\\(a)?f")
		sbRegEx.Append("[0-9]+")
		sbRegEx.Append("(?:[\}\{\s]|(?=\\))")

		Return sbRegEx.ToString
	End Function

	''provides for styleSheet index identification for consolidation of 'repeated entry' list entires  
	Private Shared Function GenerateStyleSheetIndexRegEx() As String
		Dim sbRegEx As New StringBuilder

		sbRegEx.Append("(")
		''for efficiency we want to eliminate any candidates
		''which are possibly escaped and therefore contain no false leaders
		sbRegEx.Append("(")
		sbRegEx.Append("?<!")
		sbRegEx.Append("\\")
		sbRegEx.Append(")")
		sbRegEx.Append("(")
		''then to locate and take this into account we want to find an 'even' number of '\' characters 
		sbRegEx.Append("?>")
		sbRegEx.Append("\\\\")
		sbRegEx.Append(")")

		sbRegEx.Append("*")
		sbRegEx.Append(")")
		' Matches "\s", "\cs", "\ds" and "\ts" followed by digits. Here the delimiter is a
		' lookahead and stays outside the match: in "\cs15\b" the match is "\cs15".
		sbRegEx.Append("\\[cdt]?s")
		sbRegEx.Append("[0-9]+")
		sbRegEx.Append("(?=[\\\}\{\s])")

		Return sbRegEx.ToString
	End Function


	''provides for fixed colour index identification to alter table and color reference 
	''[colour textx] indexes
	Private Shared Function GenerateColourIndexRegEx() As String
		Dim sbRegEx As New StringBuilder

		' Same even-backslash rule as the font index pattern.
		sbRegEx.Append("(")
		''for efficiency we want to eliminate any candidates
		''which are possibly escaped and therefore contain no false leaders
		sbRegEx.Append("(")
		sbRegEx.Append("?<!")
		sbRegEx.Append("\\")
		sbRegEx.Append(")")
		sbRegEx.Append("(")
		''then to locate and take this into account we want to find an 'even' number of '\' characters 
		sbRegEx.Append("?>")
		sbRegEx.Append("\\\\")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append(")")
		''ALERT: Two notes:
		''	1. the "c" syntax, used in table cell borders, does not follow the same as "cs" but stands
		''	   more in common with the "s" "f" or most other tags... HOWEVER only the 'stylesheet entry tag'
		''	   take the following tags into consideration
		''  2. specifically note the following tags are all specifically excluded from this list but are a
		''	   commonly confused source of addtional 'C' commands -> "clbrdr, clpadrb, cltxlrtb, clpadlr, clpadtb"
		''	   (this is where the importance of this phase of re-indexing comes in)
		sbRegEx.Append("\\(")
		sbRegEx.Append(cstrRTFColourTagNames)
		sbRegEx.Append(")")
		' A brace or whitespace delimiter is consumed, so a match value such as "\cf2 " ends
		' with it, and the digits begin at offset 3. A backslash delimiter is left for the next match.
		sbRegEx.Append("[0-9]+")
		sbRegEx.Append("(?:[\}\{\s]|(?=\\))") 'I had alos considered using \d which in 
		' most cases effectiely doe the same job if it apears at the end of a tag it sterm would trail
		' a period and a digit would acutally end the tag.  Howver you could not do this when teh tag was not
		' at the end fo the string.  This is correct O.K. . . . BUT...
		' Compatibiolity is more important as any standard white space and the three critical RTF tags must 
		' be shich a comom set (i.e space includes returns etc,  see the definitions from MSDN), BUT the above
		' contains an additional punctation (a dull question arised on if "const char*" was punctuation).
		' for as far as is now known no other "digit punctuation confusions have ever been made.  Also quite 
		' often any punctuation will be preceded if not followed by whitespace of some kind.  By adhereing
		' sticking to safe and known raw characters we can use a manual "SELECT ALL(^A) > REPLACE IN SELECTION(^H)" and
		' manually convert any obvious occurances of a digit then a punctation (no white space) and vic versa.

		Return sbRegEx.ToString
	End Function


	''Identifies both opening and closing brace group enloppers
	Private Shared Function GenerateUnescapedBraceRegEx() As String
		Dim sbRegEx As New StringBuilder

		'(?<!\\)\{|(?<!\\)\}
		''for efficiency we want to eliminate any candidates
		''which are possibly escaped and therefore contain no false leaders
		sbRegEx.Append("(")
		' Only the one preceding character is tested, so the brace in "\\{", which follows an
		' escaped backslash, is not matched. The index patterns count backslash pairs instead.
		sbRegEx.Append("?<!")
		sbRegEx.Append("\\")
		sbRegEx.Append(")")
		sbRegEx.Append("{")
		''some amateurs use white space or return line feeds around the openning brace 
		' (likley due to programming logic brace formatting convention
		' (http://en.wikipedia.org/wiki/Indent_style#Allman_style), from which many 
		' C-like programming languages inherited The braces will form an opening group.  
		' Unlike whitespace, the close brace should have no chance of occurring as a data element
		sbRegEx.Append("|")
		sbRegEx.Append("(")
		sbRegEx.Append("?<!")
		sbRegEx.Append("\\")
		sbRegEx.Append(")")
		sbRegEx.Append("}")

		Return sbRegEx.ToString
	End Function


	''Identifies an <bliptag> group
	''like:
	''{\*\bliptag-1391346207{\blipuid b27c7ddee53fd31aa41dbcf09cf1d7a8
	'	la9hfe3WJYls}}{\pict\wmetafile8\picwgoal346\pichgoal417
	''provided for [escaped] blip tag reference identification for addition to an output metafile reference group
	Private Shared Function GenerateBlipTagRegEx() As String
		Dim sbRegEx As New StringBuilder

		' No delimiter is required after bliptag. For the sample above, the match runs from
		' "\bliptag" over the digit suffix and the {\blipuid ...} child group to the closing
		' brace of the bliptag group. The "{\*" before it is not included, and child groups
		' may not contain braces.
		sbRegEx.Append("\\bliptag")
		' presently expects no trailing non-alphanumeric characters
		' this, if true, is because bliptag is defined "control word" and
		' has no standard delimiter in the RTF spec.  An element has been 
		' constructed to observe and extract any digit suffixes
		'
		' in the current output I am seeing something like
		' *\bliptag357821124{
		' NOTE: also it is unknownw if 'bliptag(<digit>)+' is a unique reference for my present code
		' output examples or in fact dynamiocally generatedd by crystal reports based in some
		' internal instance referentail enumeration not known
		' or if 'bliptag(<digit>)+' is a unique reference for this set of code
		' this will need to be invesitigated and then tracked for execution signature
		' reproducials in the event of possible future problems related to circumstances
		' not experienced or encoutered during this development


		' Its likley the expected output must evaluate to something like:
		'~\*\bliptag-1391346207\blipupi[Unique Code enteries... with a calculable size]}

		' WHERE
		'		\*									Is an 'Ignorable destination control word' both
		'											1. a presently globablly regarded yet, in the future,
		'												dynamically definable 'escape' header
		'												referring to some RTF information of fixed business
		'												data or at least limited utility information of some 
		'												kind where an appropriately designed application 
		'												should experiance no further intersest, continuity or
		'												severe data co-dependencies

		'											2. a well defined discriptor of those destination 
		'												groups that present read-only and which can be safely
		'												excluded without dramatic compatability and integrity
		'												affects
		'										For detailed information see MSDN documentation found at:
		'										http://msdn.microsoft.com/en-us/library/aa140284(v=office.10).aspx#odc_o2000vasoevba_destinationsymbols.
		'		\bliptag-1391346207					Is the blip tag destination control word that defines this
		'											instance specific (hence presently read-only) tag and its
		'											instance specific digit suffix.  Theoretically, again 'if'
		'											this suffix is only definable at run-time eanumeration  from 
		'											9 digits we must retain the four digit sign prefix
		'		\blipupi[Unique Code enteries... with a calculable size]
		'											Unique code that appears to serve no purpose in the current
		'											presrntation template.
		'		}									In this case the 'Unique Code enteries... with a calculable size'
		'											and ILLOGICALLY terminating escaped group is real.  

		' To complicate matters there is not technical need for a space to terminate the \bliptag tag as it is not core "control tag".
		' It has no 'standard' delimiter' whatsoever.

		''a blip tag content element should take the approximate form of:
		'(								0...n repeats of
		'   [^\{\}]*					some 'raw' valid or invalid text of sligltly vary length and
		'								composition of characters excluding braces
		'	(							up to one valiud  sub-group
		'		\{[^\{\}]*\}			some 'raw' valid or invalid does not contain any opening or closing 
		'								braces
		'	)*							(the majority of cases where this is seen)
		')*
		'\}								the Closing group identifier

		sbRegEx.Append("(?>(")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("(")     ''possible sub-group
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("\}")

		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append(")")	 ''possible sub-group content
		sbRegEx.Append("*)")
		sbRegEx.Append("\}")

		Return sbRegEx.ToString
	End Function

	Private Shared Function GeneratePictureTagRegEx() As String
		Dim sbRegEx As New StringBuilder

		' The match starts at "\pict", not at the group's opening brace, and ends at the
		' group's closing brace. A child group that contains braces gives no match at that
		' position. Any word beginning with pict also starts a match.
		sbRegEx.Append("\\pict")

		sbRegEx.Append("(?>(")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("(")
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append(")")
		sbRegEx.Append("*)")
		sbRegEx.Append("\}")

		Return sbRegEx.ToString
	End Function


	Private Shared Function GenerateDrawingObjectRegEx() As String
		Dim sbRegEx As New StringBuilder

		sbRegEx.Append("\{")

		''Text boxes maybe recorded in RTF like so
		'{\shp{\*\shpinst\shpleft2842\shptop60\shpright5852\shpbottom902\shpz0\shplid2050
		'{\sp{\sn shapeType}{\sv 202}}{\sp{\sn fFlipH}{\sv 0}}{\sp{\sn fFlipV}{\sv 0}}{\sp{\sn txflTextFlow}{\sv 0}}{\sp{\sn fikFitShapeToText}{\sv 1}}{\sp{\sn pctHorizPosPct}{\sv 2000}}{\sp{\sn pctVertPosPct}{\sv 6000}}{\sp{\sn dxWidthRel}{\sv 5000}}{\sp{\sn dyHeightRel}{\sv 8000}}{\sp{\sn posrelh}{\sv 6}}{\sp{\sn posrelv}{\sv 6}}{\sp{\sn posh}{\sv 0}}{\sp{\sn posrelh}{\sv 5}}{\sp{\sn posv}{\sv 0}}{\sp{\sn posrelv}{\sv 5}}
		'			\insrsid15876346}}{
		'\shprslt{\*\blipuid 3bae9cf8dd975c89b593f1a578f21dba}{\sp{\sn txbx}{\sv {\shptxt{\fs18 \
		'This site includes a list of often used TeX symbols.  Most of these are only available in math mode or when the *amssymb* package has been used.}
		sbRegEx.Append("\\s[npv]")
		sbRegEx.Append("(")
		sbRegEx.Append("(?>[^\{\}]*)")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append("\}")

		Return sbRegEx.ToString

	End Function

	Private Shared Function GenerateDocumentInfoRegEx() As String
		Dim sbRegEx As New StringBuilder

		' Child groups may not contain braces: "{\info{\title A}{\author B}}" matches, but a
		' deeper level does not.
		sbRegEx.Append("\{\\info")

		sbRegEx.Append("(?>(")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("(")
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append(")")
		sbRegEx.Append("*)")
		sbRegEx.Append("\}")

		Return sbRegEx.ToString
	End Function
	Private Shared Function GeneratDocumentStyleSheetInfoRegEx() As String
		Dim sbRegEx As New StringBuilder

		' Same one-level rule as the info pattern, so a stylesheet entry that holds its own
		' group gives no match.
		sbRegEx.Append("\{\\stylesheet")

		sbRegEx.Append("(?>(")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("(")
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append(")")
		sbRegEx.Append("*)")
		sbRegEx.Append("\}")

		Return sbRegEx.ToString
	End Function

	'The big problem here is that what we think what might be a valid tag is not necessarilly so.
	'Take a standard RTF header:

	'{\rtf1\ansi\ansicpg1252\uc1\deff0\deflang4105{\fonttbl
	' {\f0\fnil\fcharset0 Arial;}
	' {\f1\fmodern\fprq1\fcharset0 Fixedsys;{\*\fname Terminal;}
	'{\f2\fswiss\fcharset0 System;}
	'{\f3\fswiss Small Fonts;}
	'{\f4\froman\fprq2\fcharset0 Times New Roman;}
	'{\f5\fscript\fprq2\fcharset0 Script;}
	'{\f6\fmodern\fprq2\fcharset0 Roman;}
	'{\f7\fmodern\fcharset0 Courier New;}
	'{\f8\fmodern\fprq1\fcharset0 LineDraw;}}
	'{\colortbl\red0\green0\blue0;\red0\green0\blue255;\red0\green255\blue255;
	'\red0\green255\blue0;\red255\green0\blue255;\red255\green0\blue0;\red255\green255\blue0;
	'\red255\green255\blue255;}
	'{\*\generator Msftedit 5.41.21.2508;}
	'\viewkind4\uc1\pard\plain\f0\fs20 dasdas \par




	'This is an example of the font table structure taken from an RTF file.  THe problem is that in this iunstance, the 
	'{\*\generator Msftedit 5.41.21.2508;}
	'tag could be intrpeted as a font table as it starts with the option "{\*" but this is a false assumption.  In 
	'this and in other potential instances, this type of tag my occur immediately after a fontTable entry AND immediately
	'without even a space and would ehance this false matching problem.  However, a badly formated invalid user template 
	'or false automation could also do this with other tags after a valid tag.

	'So basicalf the first {\*<atext> can be:
	'a) An ODC escaped 'inline document comment tag'
	'ELSE
	'b) An RTF 'repeated removal' escaped entry mistakenly intended as a font table entry or other metadata non-data or
	'  presentation directing element
	'else
	'c) NONE OF THE ABOVE!


	Private Shared Function GenerateStartingRTFTagSectionRegEx() As String				 'the starting position is not necessarily needed

		'^									5 Anchored at the start of the text
		'{									10 A leading left brace
		'	(								20 A set of >= 0 elements that comprise a) and [b) or c)] of the following elements
		'		\\[a-zA-Z0-9\-\*;]{0,}\s?		30 Any combination of 0...n of...
		'										35 (a) a leading '\'
		'										37 a) 0...n alphabetical letter(s) composing a uninterrupted string
		'										39 b) a 0...n-1 preceeding hyphen, star or semicolon control characters
		'										40 c) 0...1 immediately following a single space		
		'	)								50 A set of >= 0 element(s) that comprise a) (and b or c as described above)
		'	{0,}							60 0 or more repeats
		'	\s*								70 0 or more preceding whitespace
		'	(								80 This occurance and sub combination of elements comprises the definition of a fTable entry
		'		\{							90 An opening brace
		'		[^\{\}]*					110 0 or more "simple" elements
		'		(							120 A set of >= 0 "complex" elements
		'			\{						130 Followed by an opening brace
		'			[^\{\}]*				140	0 or more "simple" elements following the brace
		'			(						150 A set of >= 0 nested groups, each followed by 0 or more "simple" elements
		'				\{[^\{\}]*\}[^\{\}]*
		'			)*
		'			\}						180 Followed immediately by an closing brace
		'			\s*						185 followed by 0...n whitespace characters
		'		)*							120 A set of >= 0 "complex" elements
		'		\}							200 Terminated by a closing brace
		'		\s*							205 followed immediatley by 0...n whitespace characters				
		'	)*								80 This occurancce (and all above sub-elments combined) can occur 0...n times
		Dim sbRegEx As New StringBuilder

		'^					5 Anchored at the start of the text
		sbRegEx.Append("^")

		'\{					10 A leading left brace
		sbRegEx.Append("\{")

		'(					20 A set of >= 0 elements that comprise a) and [b) or c)] of the following elements
		sbRegEx.Append("(")

		'\\					35 (a) a leading '\'
		'[a-zA-Z0-9\-\*;]	37 a) 0...n alphabetical letter(s) composing a uninterrupted string
		''					39 b) a 0...n-1 preceeding hyphen, star or semicolon control characters
		'\s?				40 c) 0...1 immediately following a single space
		sbRegEx.Append("\\")
		' A lone backslash counts as a tag because the class may match nothing, and at most
		' one space is taken after each tag.
		sbRegEx.Append("[a-zA-Z0-9\-\*;]{0,}\s?")

		'				)					50 A set of >= 0 element(s) that comprise a) (and b or c as described above)
		sbRegEx.Append(")")

		'		{0,}						60 0 or more repeats
		sbRegEx.Append("{0,}")

		'		\s*							70 0 or more preceding whitespace
		sbRegEx.Append("\s*")

		' The following defines what will hopfully be the start the first group:
		'		(							80 This occurance and sub combination of elements comprises the definition of a fTable entry
		sbRegEx.Append("(")
		'			\{						90 An opening brace
		sbRegEx.Append("\{")
		'			[^\{\}]*				110 0 or more "simple" elements
		sbRegEx.Append("[^\{\}]*")
		'			(						120 A set of >= 0 "complex" elements
		sbRegEx.Append("(")
		'				\{					130 Followed by an opening brace
		sbRegEx.Append("\{")
		'				[^\{\}]*			140 0 or more "simple" elements following the brace
		sbRegEx.Append("[^\{\}]*")
		'				(					150 A set of >= 0 nested groups, each followed by 0 or more "simple" elements
		sbRegEx.Append("(")
		' Groups may nest three levels. Example: in "{\rtf1\ansi{\fonttbl{\f0
		' Arial;}}{\colortbl;}\pard text" the match ends after "{\colortbl;}", because tags
		' are only taken before the first group.
		sbRegEx.Append("\{")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append("\}")	'					180 Followed immediately by an closing brace
		sbRegEx.Append("\s*")	'					185 followed by 0...n whitespace characters
		sbRegEx.Append(")")		'				120 A set of >= 0 "complex" elements
		sbRegEx.Append("*")
		sbRegEx.Append("\}")	'		\}			200 Terminated by a closing brace
		sbRegEx.Append("\s*")	'		\s*			205 followed immediately by 0...n whitespace characters
		sbRegEx.Append(")")		'	)*				80 This occurancce (and all above sub-elments combined) can occur 0...n times
		' Everything after the leading brace is optional, so any input starting with "{"
		' matches at least that brace.
		sbRegEx.Append("*")

		Return sbRegEx.ToString
	End Function


	''OK in general only the top 'main' braces {\someCode...content...} need
	''	to be used in RTF template environments outside verbatim os the MS Word RTF standard
	''	(The special "\*" after an openning brace and on occassion the extremely unlikely
	''	 "\~" are the EXCEPTIONS and inclusions here.
	Private Shared Function GenerateOtherRTFCodeRegEx() As String
		Dim sbRegEx As New StringBuilder

		''\{\\\*\\HTMLTag[^\{\}]*(\{[^\}]*\}|\s\n\r)*\}
		sbRegEx.Append("\{\\\*\\")
		' Matches an ignorable-destination group whose child groups contain no closing brace,
		' e.g. "{\*\generator X;}". The "\s\n\r" alternative is a three-character sequence
		' (whitespace, LF, CR), not a character class.
		sbRegEx.Append("[^\{\}]*")
		sbRegEx.Append("(")

		sbRegEx.Append("\{")
		sbRegEx.Append("[^\}]*")
		sbRegEx.Append("\}")
		sbRegEx.Append("|")
		sbRegEx.Append("\s\n\r")

		sbRegEx.Append(")")
		sbRegEx.Append("*")
		sbRegEx.Append("\}")

		Return sbRegEx.ToString

	End Function

	Private Shared Function GenerateOtherRTFCode2RegEx() As String
		'\.{0,1}\({0,1}\){0,1}\}{0,2}\{{0,1}[\f\n\r]{0,2}(\\[a-zA-Z0-9\-\*;]{1,}){1,}\s{0,1}\}{0,1}
		Dim sbRegEx As New StringBuilder

		' Each prefix character is optional but may only appear in this order. ".}\par " is
		' matched whole, while in "}.\par" the match starts at the dot.
		sbRegEx.Append("\.{0,1}")
		sbRegEx.Append("\({0,1}")
		sbRegEx.Append("\){0,1}")
		sbRegEx.Append("\}{0,2}")
		sbRegEx.Append("\{{0,1}")
		sbRegEx.Append("[\f\n\r]{0,2}")

		sbRegEx.Append("(")
		sbRegEx.Append("\\")
		' ";" and "*" are in the class, so "\f0;" and "\*" count as control words. At most one
		' whitespace and one closing brace are taken after the run.
		sbRegEx.Append("[a-zA-Z0-9\-\*;]{1,}")
		sbRegEx.Append(")")
		sbRegEx.Append("{1,}")
		sbRegEx.Append("\s{0,1}")
		sbRegEx.Append("\}{0,1}")

		Return sbRegEx.ToString
	End Function
	#End Region

	#Region " Property: SmartTagRegEx "
	Public Shared ReadOnly Property SmartTagRegEx() As Regex
		Get
			If m_SmartTagRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = True
				m_SmartTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateSmartTagRegEx(), blnImplicitCapture)
			End If
			Return m_SmartTagRegEx
		End Get
	End Property
	#End Region

	#Region " Property: MainRTFRegEx "
	Public Shared ReadOnly Property MainRTFRegEx() As Regex
		Get
			If m_MainRTFRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_MainRTFRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateMainRTFRegEx(), blnImplicitCapture)
			End If
			Return m_MainRTFRegEx
		End Get
	End Property
	#End Region

	#Region " Property: OptimiseForMSWordRegEx "

	Public Shared ReadOnly Property OptimiseForMSWordRegEx() As Regex
		Get
			If m_OptimiseForMSWordRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_OptimiseForMSWordRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOptimiseForMSWordRegEx(), blnImplicitCapture)
			End If
			Return m_OptimiseForMSWordRegEx
		End Get
	End Property

	#End Region

	#Region " Property: ParAfterRepeatStartRegEx "
	Public Shared ReadOnly Property ParAfterRepeatStartRegEx() As Regex
		Get
			If m_ParAfterRepeatStartRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_ParAfterRepeatStartRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateParAfterRepeatStartRegEx(), blnImplicitCapture)
			End If
			Return m_ParAfterRepeatStartRegEx
		End Get
	End Property
	#End Region

	#Region " Property: RTFTableCellRegEx "
	''Alert this does not provide for any suffix digit references
	''At some point we may want to modify this to take suffix references into account
	Public Shared ReadOnly Property RTFTableCellRegEx() As Regex
		Get
			If m_RTFTableCellRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_RTFTableCellRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateRTFTableCellRegEx(), blnImplicitCapture)
			End If
			Return m_RTFTableCellRegEx
		End Get
	End Property
	#End Region

	#Region " Property: ExtractIndividualFontTableEntries "
	Public Shared ReadOnly Property ExtractIndividualFontTableEntries() As Regex
		Get
			If m_ExtractIndividualFontTableEntries Is Nothing Then
				Dim blnImplicitCapture As Boolean = True
				m_ExtractIndividualFontTableEntries = FENSALIXRegExUtils.CreateRegExObject(GenerateExtractIndividualFontTableEntries(), blnImplicitCapture)
			End If
			Return m_ExtractIndividualFontTableEntries
		End Get
	End Property
	#End Region


	#Region " Property: FontIndexRegEx "
	<FENSALIXSpellCheckerIgnore(False)>
	Public Shared ReadOnly Property FontIndexRegEx() As Regex
		Get
			If m_FontIndexRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = True
				m_FontIndexRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateFontIndexRegEx(), blnImplicitCapture)
			End If
			Return m_FontIndexRegEx
		End Get
	End Property
	#End Region

	#Region " Property: StyleSheetIndexRegEx "
	Public Shared ReadOnly Property StyleSheetIndexRegEx() As Regex
		Get
			If m_StyleSheetIndexRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = True
				m_StyleSheetIndexRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateStyleSheetIndexRegEx(), blnImplicitCapture)
			End If
			Return m_StyleSheetIndexRegEx
		End Get
	End Property
	#End Region

	#Region " Property: ColourIndexRegEx "
	''Note the code here makes the presency of the escape characters that may exists to escape the |
	''table reference numerical indexes of the relevant <colour text> style tag irrelevant as explained
	Public Shared ReadOnly Property ColourIndexRegEx() As Regex
		Get
			If m_ColourIndexRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = True
				m_ColourIndexRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateColourIndexRegEx(), blnImplicitCapture)
			End If
			Return m_ColourIndexRegEx
		End Get
	End Property
	#End Region


	#Region " Property: UnescapedBraceRegEx "
	Public Shared ReadOnly Property UnescapedBraceRegEx() As Regex
		Get
			If m_UnescapedBraceRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = True
				m_UnescapedBraceRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateUnescapedBraceRegEx(), blnImplicitCapture)
			End If
			Return m_UnescapedBraceRegEx
		End Get
	End Property
	#End Region


	#Region " Property: BlipTagRegEx "
	''provided for [escaped] blip tag reference identification for addition to an output metafile reference group
	''	NOTE: This functionaliuty is currently deprecated as the result branded [bliptag] rendering method used by Crystal 
	''			embeds the image verctor data within itself and therefor the actual reference data need not interfere 
	Public Shared ReadOnly Property BlipTagRegEx() As Regex
		Get
			If m_BlipTagRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_BlipTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateBlipTagRegEx(), blnImplicitCapture)
			End If
			Return m_BlipTagRegEx
		End Get
	End Property
	#End Region


	#Region " Property: PictureTagRegEx "
	Public Shared ReadOnly Property PictureTagRegEx() As Regex
		Get
			If m_PictTagRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_PictTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GeneratePictureTagRegEx(), blnImplicitCapture)
			End If
			Return m_PictTagRegEx
		End Get
	End Property
	#End Region


	#Region " Property: DrawingObjectRegEx "
	Public Shared ReadOnly Property DrawingObjectRegEx() As Regex
		Get
			If m_DrawingObjectRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_DrawingObjectRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateDrawingObjectRegEx(), blnImplicitCapture)
			End If
			Return m_DrawingObjectRegEx
		End Get
	End Property
	#End Region

	#Region " Property: ParagraphRegEx "
	''provided only for simple content matcheing within an formatted group after stripping away all empty formatting groups... etc.
	Public Shared ReadOnly Property ParagraphRegEx() As Regex
		Get
			If m_ParagraphRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				' One whitespace character must follow, so "\pard" and "\par}" do not match.
				' In "\par\r\n" the match is "\par\r".
				m_ParagraphRegEx = FENSALIXRegExUtils.CreateRegExObject("\\par\s", blnImplicitCapture)
			End If
			Return m_ParagraphRegEx
		End Get
	End Property
	#End Region

	#Region " Property: SectionRegEx "
	''provided only for simple content matching within an formatted group after stripping away all empty formatting groups... etc.
	Public Shared ReadOnly Property SectionRegEx() As Regex
		Get
			If m_SectionRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				' Same rule as ParagraphRegEx: "\sect " matches, "\sectd" does not.
				m_SectionRegEx = FENSALIXRegExUtils.CreateRegExObject("\\sect\s", blnImplicitCapture)
			End If
			Return m_SectionRegEx
		End Get
	End Property
	#End Region

	#Region " Property: DocumentInfoRegEx "
	Public Shared ReadOnly Property DocumentInfoRegEx() As Regex
		Get
			If m_DocumentInfoRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_DocumentInfoRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateDocumentInfoRegEx(), blnImplicitCapture)
			End If
			Return m_DocumentInfoRegEx
		End Get
	End Property

	#End Region

	Public Shared ReadOnly Property DocumentStyleSheetRegEx() As Regex
		Get
			If m_DocumentStyleSheetRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_DocumentStyleSheetRegEx = FENSALIXRegExUtils.CreateRegExObject(GeneratDocumentStyleSheetInfoRegEx(), blnImplicitCapture)
			End If
			Return m_DocumentStyleSheetRegEx
		End Get
	End Property


	#Region " Property: StartingRTFTagSectionRegEx "
	Public Shared ReadOnly Property StartingRTFTagSectionRegEx() As Regex
		Get
			If m_StartingRTFTagSectionRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_StartingRTFTagSectionRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateStartingRTFTagSectionRegEx(), blnImplicitCapture)
			End If
			Return m_StartingRTFTagSectionRegEx
		End Get
	End Property
	#End Region

	#Region " Property: OtherRTFCodeRegEx "
	Public Shared ReadOnly Property OtherRTFCodeRegEx() As Regex
		Get
			If m_OtherRTFCodeRegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_OtherRTFCodeRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOtherRTFCodeRegEx(), blnImplicitCapture)
			End If
			Return m_OtherRTFCodeRegEx
		End Get
	End Property
	#End Region

	#Region " Property: OtherRTFCodeRegEx2 "
	Public Shared ReadOnly Property OtherRTFCode2RegEx() As Regex
		Get
			If m_OtherRTFCode2RegEx Is Nothing Then
				Dim blnImplicitCapture As Boolean = False
				m_OtherRTFCode2RegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOtherRTFCode2RegEx(), blnImplicitCapture)
			End If
			Return m_OtherRTFCode2RegEx
		End Get
	End Property

	#End Region
End Class
