Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' Stateless lookup behind IDatabaseStrings. It turns numeric label codes into display texts
''' through MLString.ml_string. Instances hold no fields, so every call is independent of
''' earlier calls and of other instances.
''' </summary>
Public Class DatabaseStrings : Implements IDatabaseStrings

	''' <summary>
	''' Get Combo Program Data by stringID
	''' </summary>
	Public Function GetComboProgramDataString(ByVal stringID As Integer, ByVal comboProgramData As String) As String Implements IDatabaseStrings.GetComboProgramDataString

		Dim currentStringID As String = String.Empty
		Dim currentProgramString As String = String.Empty

		'NOT IMPLEMENTED, so we must not use this yet

		'DECS String Info
		currentProgramString = "**ERROR**"

		'Map the Strings
		If currentStringID = String.Empty Then
			currentProgramString = "**ERROR**"
		End If

		If currentProgramString <> "**ERROR**" Then

			'Calls the individual combo string
			currentProgramString = GetIndividualComboString(currentStringID, comboProgramData)

		End If

		Return currentProgramString

	End Function

	''' <summary>
	''' Get Individual Combo String for multiple stringIDs
	''' </summary>
	Private Function GetIndividualComboString(ByVal stringID As String, ByVal comboProgramData As String) As String

		' Each comma-separated item is one label code. A null stringID fails here with a
		' NullReferenceException. An empty stringID splits into one empty item, which CInt
		' below rejects with an InvalidCastException.
		Dim stringIDs() As String = stringID.Split(","c)
		' The program items are matched to the codes by position, not by content. The text at
		' index n is used only when code n is -999. The other positions still have to be
		' present so that later indexes line up.
		Dim progStrings() As String = comboProgramData.Split(","c)
		' Items are appended in code order, so the result keeps the same positions as
		' stringID.
		Dim retString As New Text.StringBuilder

		Dim count As Integer
		' The loop is driven by the number of codes only. Extra program items past the last
		' code are ignored. If a -999 code's index has no matching program item, progStrings
		' throws an IndexOutOfRangeException.
		For count = 0 To stringIDs.Length - 1
			' The separator depends on how much text has been built so far, not on the loop
			' index. If the first items produce empty text, the next item gets no leading
			' comma, so the output can hold fewer comma-separated parts than the input.
			If retString.Length <> 0 Then
				retString.Append(",")
			End If
			' -999 is the pass-through code: the raw program text is copied unchanged instead
			' of being translated. Example: stringID "3,-999,4" with comboProgramData "x,y,z"
			' gives the text for code 3, then "y", then the text for code 4, joined by commas.
			' The "x" and "z" only hold positions.
			If CInt(stringIDs(count)) = -999 Then
				' The copied text is not checked. Program text that contains no comma of its
				' own keeps the one-item-per-position layout. A comma inside it would add
				' extra parts to the joined result.
				retString.Append(progStrings(count))
			Else
				' Every item that is not -999 must convert with CInt. A non-numeric item
				' throws an InvalidCastException and no partial result is returned. A numeric
				' code outside 0 to 462 becomes the "**ERROR**" marker at that position, and
				' the other items are still produced.
				retString.Append(GetMLString(CInt(stringIDs(count))))
			End If
		Next

		' The result is the empty string only when every appended item was empty. A single
		' code never produces a separator.
		Return retString.ToString()

	End Function

	''' <summary>
	''' Maps one label code to its translated text. Codes run without gaps from 0 through 462.
	''' Every other value, including negatives and the -999 pass-through code, returns
	''' "**ERROR**". The code is the stable key and the ml_string id is only the translation
	''' lookup. Changing which text a code returns changes every stored use of that code, so new
	''' labels take 463 and up instead of reusing or renumbering codes.
	''' </summary>
	Public Function GetMLString(ByVal stringID As Integer) As String Implements IDatabaseStrings.GetMLString
		'handle ML Strings
		Dim translatedStr As String

		' The first matching Case wins in a Select Case. A second Case with a number that is
		' already listed would never be reached, so every code has to appear exactly once.
		Select Case stringID
			' Codes 0 to 2 are the three test waveform shapes: Step, Sine and Swept Sine.
			Case 0
				translatedStr = MLString.ml_string(201, "Step")

			Case 1
				translatedStr = MLString.ml_string(8849, "Sine")

			Case 2
				translatedStr = MLString.ml_string(8850, "Swept Sine")

			' Months run from code 3 (January) to code 14 (December). The ids step with them,
			' so id = 8851 + (code - 3). Example: code 8 is June, id 8856. A month number m
			' maps to code m + 2.
			Case 3
				translatedStr = MLString.ml_string(8851, "January")

			Case 4
				translatedStr = MLString.ml_string(8852, "February")

			Case 5
				translatedStr = MLString.ml_string(8853, "March")

			Case 6
				translatedStr = MLString.ml_string(8854, "April")

			Case 7
				translatedStr = MLString.ml_string(8855, "May")

			Case 8
				translatedStr = MLString.ml_string(8856, "June")

			Case 9
				translatedStr = MLString.ml_string(8857, "July")

			Case 10
				translatedStr = MLString.ml_string(8858, "August")

			Case 11
				translatedStr = MLString.ml_string(8859, "September")

			Case 12
				translatedStr = MLString.ml_string(8860, "October")

			Case 13
				translatedStr = MLString.ml_string(8861, "November")

			Case 14
				translatedStr = MLString.ml_string(8862, "December")

			' Weekdays run from code 15 (Sunday) to code 21 (Saturday), with id = 8863 + (code
			' - 15). Example: code 18 is Wednesday, id 8866.
			Case 15
				translatedStr = MLString.ml_string(8863, "Sunday")

			Case 16
				translatedStr = MLString.ml_string(8864, "Monday")

			Case 17
				translatedStr = MLString.ml_string(8865, "Tuesday")

			Case 18
				translatedStr = MLString.ml_string(8866, "Wednesday")

			Case 19
				translatedStr = MLString.ml_string(8867, "Thursday")

			Case 20
				translatedStr = MLString.ml_string(8868, "Friday")

			Case 21
				translatedStr = MLString.ml_string(8869, "Saturday")

			' Codes 22 to 26 are the ordinals First to Fourth, then Last, with ids 8870 to
			' 8874 in the same order.
			Case 22
				translatedStr = MLString.ml_string(8870, "First")

			Case 23
				translatedStr = MLString.ml_string(8871, "Second")

			Case 24
				translatedStr = MLString.ml_string(8872, "Third")

			Case 25
				translatedStr = MLString.ml_string(8873, "Fourth")

			Case 26
				translatedStr = MLString.ml_string(8874, "Last")

			Case 27
				translatedStr = MLString.ml_string(8875, "Pole Zero Cancellation")

			Case 28
				translatedStr = MLString.ml_string(8876, "Pole Placement")

			Case 29
				translatedStr = MLString.ml_string(8877, "PMG External")

			Case 30
				translatedStr = MLString.ml_string(8878, "Shunt")

			Case 31
				translatedStr = MLString.ml_string(8879, "Rotary")

			Case 32
				translatedStr = MLString.ml_string(8880, "Static")

			' The two settings groups are numbered from 0, so group g is code 33 + g and id
			' 8881 + g.
			Case 33
				translatedStr = MLString.ml_string(8881, "Settings Group 0")

			Case 34
				translatedStr = MLString.ml_string(8882, "Settings Group 1")

			Case 35
				translatedStr = MLString.ml_string(8347, "Double-cage")

			Case 36 '8095 line 1
				translatedStr = MLString.ml_string(8095, "Line 1")

			Case 37
				translatedStr = MLString.ml_string(8098, "Line 2")

			' Codes 38 to 50 are view and screen names. Flash, RAM and File variants follow
			' their parent view: Diagram View, code 39, is followed by codes 40 to 42.
			Case 38
				translatedStr = MLString.ml_string(8352, "System Views")

			Case 39
				translatedStr = MLString.ml_string(8353, "Diagram View")

			Case 40
				translatedStr = MLString.ml_string(8354, "Dgm Flash")

			Case 41
				translatedStr = MLString.ml_string(8355, "Dgm RAM")

			Case 42
				translatedStr = MLString.ml_string(8356, "Dgm File")

			Case 43
				translatedStr = MLString.ml_string(8357, "Execution View")

			Case 44
				translatedStr = MLString.ml_string(8358, "Exe Flash")

			Case 45
				translatedStr = MLString.ml_string(8359, "Exe RAM")

			Case 46
				translatedStr = MLString.ml_string(8360, "Exe File")

			Case 47
				translatedStr = MLString.ml_string(8361, "Mainline Execution View")

			Case 48
				translatedStr = MLString.ml_string(8362, "Application Config View")

			Case 49
				translatedStr = MLString.ml_string(8363, "Memory View")

			Case 50
				translatedStr = MLString.ml_string(8364, "Monitor Views")

			Case 51
				translatedStr = MLString.ml_string(8369, "Metering")

			Case 52 '8198 Control Panel
				translatedStr = MLString.ml_string(8198, "Control Panel")

			Case 53
				translatedStr = MLString.ml_string(8370, "Sync Panel")

			Case 54 '7874 Generator
				translatedStr = MLString.ml_string(7874, "Generator")

			Case 55 '8371 Main Field
				translatedStr = MLString.ml_string(8371, "Main Field")

			Case 56 '8396 Exciter Field
				translatedStr = MLString.ml_string(8396, "Exciter Field")

			Case 57 '8372 Adjuster
				translatedStr = MLString.ml_string(8372, "Adjuster")

			Case 58
				translatedStr = MLString.ml_string(8373, "Limiter")

			Case 59 '8374 GSU
				translatedStr = MLString.ml_string(8374, "GSU Transformer")

			Case 60
				translatedStr = MLString.ml_string(8375, "PPT")

			Case 61
				translatedStr = MLString.ml_string(8377, "Other")

			Case 62 '8817 Generator Capability Curve 
				translatedStr = MLString.ml_string(8817, "Generator Capability Curve")

			Case 63  '8397 Real Time Clock
				translatedStr = MLString.ml_string(8397, "Real Time Clock")

			Case 64  '8378 Status
				translatedStr = MLString.ml_string(8378, "Status")

			Case 65 '8398 System Status
				translatedStr = MLString.ml_string(8398, "System Status")

			Case 66
				translatedStr = MLString.ml_string(356, "Alarms")

			Case 67
				translatedStr = MLString.ml_string(8399, "Limiters")

			Case 68 '8400 System Trip
				translatedStr = MLString.ml_string(8400, "System Trip")

			Case 69
				translatedStr = MLString.ml_string(8401, "Transfer")

			Case 70
				translatedStr = MLString.ml_string(8379, "Inputs")

			Case 71 '8380 Outputs
				translatedStr = MLString.ml_string(8380, "Outputs")

			Case 72 '8404 Bridge Status
				translatedStr = MLString.ml_string(8404, "Bridge Status")

			' Bridges are numbered from 0. Bridge n is code 73 + n and id 8405 + n, for n from
			' 0 to 15. Example: Bridge 5 is code 78, id 8410. Bridge 15, code 88, is the last
			' one.
			Case 73 '8405 Bridge 0
				translatedStr = MLString.ml_string(8405, "Bridge 0")

			Case 74
				translatedStr = MLString.ml_string(8406, "Bridge 1")

			Case 75
				translatedStr = MLString.ml_string(8407, "Bridge 2")

			Case 76
				translatedStr = MLString.ml_string(8408, "Bridge 3")

			Case 77
				translatedStr = MLString.ml_string(8409, "Bridge 4")

			Case 78
				translatedStr = MLString.ml_string(8410, "Bridge 5")

			Case 79
				translatedStr = MLString.ml_string(8411, "Bridge 6")

			Case 80
				translatedStr = MLString.ml_string(8412, "Bridge 7")

			Case 81
				translatedStr = MLString.ml_string(8413, "Bridge 8")

			Case 82
				translatedStr = MLString.ml_string(8414, "Bridge 9")

			Case 83
				translatedStr = MLString.ml_string(8415, "Bridge 10")

			Case 84
				translatedStr = MLString.ml_string(8416, "Bridge 11")

			Case 85
				translatedStr = MLString.ml_string(8417, "Bridge 12")

			Case 86
				translatedStr = MLString.ml_string(8418, "Bridge 13")

			Case 87
				translatedStr = MLString.ml_string(8419, "Bridge 14")

			Case 88
				translatedStr = MLString.ml_string(8420, "Bridge 15")

			Case 89
				translatedStr = MLString.ml_string(8381, "Commissioning")

			Case 90 '8394 Analysis
				translatedStr = MLString.ml_string(8394, "Analysis")

			Case 91
				translatedStr = MLString.ml_string(8366, "Frequency Response")

			Case 92
				translatedStr = MLString.ml_string(8367, "Time Response")

			Case 93
				translatedStr = MLString.ml_string(7837, "Auto Tune")

			Case 94
				translatedStr = MLString.ml_string(8151, "Simulation")

			Case 95 '7863 Generator Parameters
				translatedStr = MLString.ml_string(7863, "Generator Parameters")

			Case 96 '8395 Exciter Models
				translatedStr = MLString.ml_string(8395, "Exciter Models")

			Case 97
				translatedStr = MLString.ml_string(7575, "AC Exciter")

			Case 98
				translatedStr = MLString.ml_string(7576, "DC Exciter")

			Case 99
				translatedStr = MLString.ml_string(7582, "Static Exciter")

			Case 100 '8391 Prime Mover Models
				translatedStr = MLString.ml_string(8391, "Prime Mover Models")

			Case 101
				translatedStr = MLString.ml_string(8229, "Diesel Engine")

			Case 102
				translatedStr = MLString.ml_string(7579, "Gas Turbine")

			Case 103
				translatedStr = MLString.ml_string(7581, "Hydro Turbine")

			Case 104
				translatedStr = MLString.ml_string(7584, "Steam Turbine")

			Case 105
				translatedStr = MLString.ml_string(8392, "Load Models")

			Case 106
				translatedStr = MLString.ml_string(7583, "Static Load")

			Case 107
				translatedStr = MLString.ml_string(7846, "Dynamic Load")

			Case 108
				translatedStr = MLString.ml_string(8393, "System Parameters")

			Case 109
				translatedStr = MLString.ml_string(8403, "StepUp Transformer Parameters")

			Case 110
				translatedStr = MLString.ml_string(8365, "Real Time Monitoring")

			Case 111 '8382 Reports
				translatedStr = MLString.ml_string(8382, "Reports")

			Case 112
				translatedStr = MLString.ml_string(8383, "Events & Data Loggers")

			Case 113
				translatedStr = MLString.ml_string(8390, "Alarm History")

			Case 114 '8385 Table States
				translatedStr = MLString.ml_string(8385, "Table States")

			Case 115
				translatedStr = MLString.ml_string(8386, "Validation")

			Case 116
				translatedStr = MLString.ml_string(8387, "Verify/Resolve")

			Case 117
				translatedStr = MLString.ml_string(8388, "Configuration Differences")

			Case 118 '8389 Cross Reference Report
				translatedStr = MLString.ml_string(8389, "Cross Reference Report")

			Case 119
				translatedStr = MLString.ml_string(8402, "Settings Validation")

			Case 120
				translatedStr = MLString.ml_string(8848, "Block Information")

			' Codes 121 to 148 are settings and configuration page titles. The ids are not in
			' code order (127 to 129 use 8447 to 8449, and 140 uses 8450), so each code keeps
			' its own id.
			Case 121 '8421 General Settings
				translatedStr = MLString.ml_string(8421, "General Settings")

			Case 122 '8422  Controller Settings
				translatedStr = MLString.ml_string(8422, "Controller Settings")

			Case 123 '8423 Modbus Settings
				translatedStr = MLString.ml_string(8423, "Modbus Settings")

			Case 124 '8424 Clock Settings
				translatedStr = MLString.ml_string(8424, "Clock Settings")

			Case 125 '8425 COMPort Settings
				translatedStr = MLString.ml_string(8425, "COMPort Settings")

			Case 126 '8426 Ethernet Settings
				translatedStr = MLString.ml_string(8426, "Ethernet Settings")

			Case 127
				translatedStr = MLString.ml_string(8447, "Device Security Settings")

			Case 128
				translatedStr = MLString.ml_string(8448, "Password Settings")

			Case 129
				translatedStr = MLString.ml_string(8449, "Logon Password")

			Case 130 '8427 Monitor View Setup
				translatedStr = MLString.ml_string(8427, "Monitor View Setup")

			Case 131
				translatedStr = MLString.ml_string(8471, "Data Recording Setup")

			Case 132 '8434 Block Settings
				translatedStr = MLString.ml_string(8434, "Block Settings")

			Case 133 '8456 Logic
				translatedStr = MLString.ml_string(8456, "Logic")

			Case 134 '8457 Calibration/Signal Processing
				translatedStr = MLString.ml_string(8457, "Calibration/Signal Processing")

			Case 135 '8458 Start-Up
				translatedStr = MLString.ml_string(8458, "Start-Up")

			Case 136 '8459 AVR/Manual
				translatedStr = MLString.ml_string(8459, "AVR/Manual")

			Case 137 '8460 Synchronizer/Voltage Matching
				translatedStr = MLString.ml_string(8460, "Synchronizing/Voltage Matching")

			Case 138 '8461 Parallel/Load Share
				translatedStr = MLString.ml_string(8461, "Parallel/Load Share")

			Case 139 '8462 VAR/PF
				translatedStr = MLString.ml_string(8462, "VAR/PF")

			Case 140 '8450 PSS
				translatedStr = MLString.ml_string(8450, "PSS")

			Case 141 '8463 Limiting/Protection
				translatedStr = MLString.ml_string(8463, "Limiting/Protection")

			Case 142 '8464 Bridge Firing/Interface
				translatedStr = MLString.ml_string(8464, "Bridge Firing/Interface")

			Case 143 '8465 Data Switches/Selection
				translatedStr = MLString.ml_string(8465, "Data Switches/Selection")

			Case 144 '8466 Math Operators
				translatedStr = MLString.ml_string(8466, "Math Operators")

			Case 145 '8467 Custom Transfer Function
				translatedStr = MLString.ml_string(8467, "Custom Transfer Functions")

			Case 146 '8468 Data Recording
				translatedStr = MLString.ml_string(8468, "Data Recording")

			Case 147 '8469 Simulation/Test
				translatedStr = MLString.ml_string(8469, "Simulation/Test")

			Case 148 '8470 Controller Configuration 
				translatedStr = MLString.ml_string(8470, "Controller Configuration")

			' Codes 149 to 175 are limiter screen names. A limiter's configuration and curve
			' pages follow its own entry. The OEL entries number their instances from #0.
			Case 149 '8755 HXL
				translatedStr = MLString.ml_string(8755, "HXL")

			Case 150 '8818 HXL Configuration  
				translatedStr = MLString.ml_string(8818, "HXL Configuration")

			Case 151 '8819 HXL Curve
				translatedStr = MLString.ml_string(8819, "HXL Curve")

			Case 152 '8757 MEL
				translatedStr = MLString.ml_string(8757, "MEL")

			Case 153 '8820 MEL Configuration 
				translatedStr = MLString.ml_string(8820, "MEL Configuration")

			Case 154 '8821 MEL Curve
				translatedStr = MLString.ml_string(8821, "MEL Curve")

			Case 155 '8752 MFEL
				translatedStr = MLString.ml_string(8752, "MFEL")

			Case 156 '8822 3 Step OEL
				translatedStr = MLString.ml_string(8822, "3 Step OEL")

			Case 157 '8823 3 Step OEL #0 
				translatedStr = MLString.ml_string(8823, "3 Step OEL #0")

			Case 158 '8824 3 Step OEL #0 Configuration 
				translatedStr = MLString.ml_string(8824, "3 Step OEL #0 Configuration")

			Case 159 '8825 3 Step OEL #0 Curve
				translatedStr = MLString.ml_string(8825, "3 Step OEL #0 Curve")

			Case 160 '8826 3 Step OEL #1 
				translatedStr = MLString.ml_string(8826, "3 Step OEL #1")

			Case 161 '8827 3 Step OEL #1 Configuration 
				translatedStr = MLString.ml_string(8827, "3 Step OEL #1 Configuration")

			Case 162 '8828 3 Step OEL #1 Curve
				translatedStr = MLString.ml_string(8828, "3 Step OEL #1 Curve")

			Case 163 '8837 OEL
				translatedStr = MLString.ml_string(8837, "OEL")

			Case 164 '8829 OEL #0 
				translatedStr = MLString.ml_string(8829, "OEL #0")

			Case 165 '8830 OEL #0  Configuration 
				translatedStr = MLString.ml_string(8830, "OEL #0 Configuration")

			Case 166 '8831  OEL #0 Curve
				translatedStr = MLString.ml_string(8831, "OEL #0 Curve")

			Case 167 '8832 OEL #1
				translatedStr = MLString.ml_string(8832, "OEL #1")

			Case 168 '8833 OEL #1  Configuration 
				translatedStr = MLString.ml_string(8833, "OEL #1 Configuration")

			Case 169 '8834 OEL #1 Curve
				translatedStr = MLString.ml_string(8834, "OEL #1 Curve")

			Case 170 '8839 OVL
				translatedStr = MLString.ml_string(8839, "OVL Configuration")

			Case 171 '8758 UEL
				translatedStr = MLString.ml_string(8758, "UEL")

			Case 172 '8835 UEL Configuration 
				translatedStr = MLString.ml_string(8835, "UEL Configuration")

			Case 173 '8836 UEL Curve
				translatedStr = MLString.ml_string(8836, "UEL Curve")

			Case 174 '8840 UVL Configuration 
				translatedStr = MLString.ml_string(8840, "UVL Configuration")

			Case 175 '8841 VARL Configuration 
				translatedStr = MLString.ml_string(8841, "VARL Configuration")

			Case 176 '8451 Alarms CFG
				translatedStr = MLString.ml_string(8451, "Alarms Configuration")

			' Codes 177 to 201 are summing junction and limiter error signal names.
			Case 177 '8473 Auto Error
				translatedStr = MLString.ml_string(8473, "Auto Error")

			Case 178 '8883 with a -post Limiter
				translatedStr = MLString.ml_string(8883, "Auto Summing Junction- Post Limiter")

			Case 179 '8475 Manual Error 
				translatedStr = MLString.ml_string(8475, "Manual Error")

			Case 180 '8884 Manual Summing Junction -Post Limiter
				translatedStr = MLString.ml_string(8884, "Manual Summing Junction- Post Limiter")

			Case 181 '8477 PSS Electrical Power
				translatedStr = MLString.ml_string(8477, "PSS Electrical Power")

			Case 182 '8478 PSS Compensated Freq
				translatedStr = MLString.ml_string(8478, "PSS Compensated Frequency")

			Case 183 '8479 PSS Derived Speed
				translatedStr = MLString.ml_string(8479, "PSS Derived Speed")

			Case 184 '8480 VAR Error 
				translatedStr = MLString.ml_string(8480, "VAR Error")

			Case 185 '8481 PF Error
				translatedStr = MLString.ml_string(8481, "PF Error")

			Case 186 '8482 Firing Command Summing Junction SLCT
				translatedStr = MLString.ml_string(8482, "Firing Command Summing Junction (REG_SLCT2)")

			Case 187 '8483 Firing Command Summing Junction SLCT
				translatedStr = MLString.ml_string(8483, "Firing Command Summing Junction (REG_SLCT3)")

			Case 188 '8484 Firing Command Summing Junction PID	
				translatedStr = MLString.ml_string(8484, "Firing Command Summing Junction (REG_PID)")

			Case 189 '8485 OEL Error
				translatedStr = MLString.ml_string(8485, "Over Excitation Limiter (00) Error")

			Case 190 '8486 OEL Error1  
				translatedStr = MLString.ml_string(8486, "Over Excitation Limiter (01) Error")

			Case 191 '8487 OEL3Step Error
				translatedStr = MLString.ml_string(8487, "Over Excitation Limiter 3-Step (00) Error")

			Case 192 '8488 OEL3Step Error1
				translatedStr = MLString.ml_string(8488, "Over Excitation Limiter 3-Step (01) Error")

			Case 193 '8489 Instantaneous Field Current Limiting Error
				translatedStr = MLString.ml_string(8489, "Instantaneous Field Current Limiter Error")

			Case 194 '8490 Volt To Hertz Error
				translatedStr = MLString.ml_string(8490, "Volts per Hertz Limiter Error")

			Case 195 '8491 Over Voltage Error
				translatedStr = MLString.ml_string(8491, "Over Voltage Limiter Error")

			Case 196 '8492 Minimum Excitation Error
				translatedStr = MLString.ml_string(8492, "Minimum Excitation Limiter Error")

			Case 197 '8493 Under Excitation Error
				translatedStr = MLString.ml_string(8493, "Under Excitation Limiter Error")

			Case 198 '8494 Minimum Field Current Error
				translatedStr = MLString.ml_string(8494, "Minimum Field Current Limiter Error")

			Case 199 '8495 Under Voltage Error
				translatedStr = MLString.ml_string(8495, "Under Voltage Limiter Error")

			Case 200 '8496 VAR Error
				translatedStr = MLString.ml_string(8496, "VAR Limiter Error")

			Case 201 '8497 Generator Line Current Limiter Error
				translatedStr = MLString.ml_string(8497, "Generator Line Current Limiter Error")

			Case 202 '8472 Data Edit No Level 
				translatedStr = MLString.ml_string(8472, "NO Level Trigger*")

			Case 203 '8498 Gen1 Vt p.u.
				' Codes 203 to 260 are signal names. Most carry a per-unit tag in braces as
				' part of the text itself. The tag is written as {p.u} on some entries and
				' {p.u.} on others, so the exact text depends on the code chosen.
				translatedStr = MLString.ml_string(8498, "Generator Terminal Voltage {p.u}")

			Case 204 '8499 Gen Line Current Vt
				translatedStr = MLString.ml_string(8499, "Generator Line Current {p.u}")

			Case 205 '8500 Main Fld Vf pu
				translatedStr = MLString.ml_string(8500, "Main Field Voltage {p.u}")

			Case 206 '8501 Main Fld If p.u.
				translatedStr = MLString.ml_string(8501, "Main Field Current {p.u}")

			Case 207 '8502 Exc Fld Vf
				translatedStr = MLString.ml_string(8502, "Exciter Field Voltage {p.u}")

			Case 208 '8503 Exc Fld If pu
				translatedStr = MLString.ml_string(8503, "Exciter Field Current {p.u}")

			Case 209 '8504 Real Power P p.u.
				translatedStr = MLString.ml_string(8504, "Generator Real Power {p.u.}")

			Case 210 '8505 Reactive Power Q p.u
				translatedStr = MLString.ml_string(8505, "Generator Reactive Power {p.u.}")

			Case 211 '8506 Apparent Power S pu
				translatedStr = MLString.ml_string(8506, "Generator Apparent Power {p.u.}")

			Case 212 '8507 Pwr Factor Ang P.f.
				translatedStr = MLString.ml_string(8507, "Generator Power Factor")

			Case 213 '8508 Frequency
				translatedStr = MLString.ml_string(8508, "Generator Frequency (Hz)")

			Case 214 '8509 PSS Speed
				translatedStr = MLString.ml_string(8509, "PSS Speed {p.u.}")

			Case 215 '8510 PSS Speed HP #1
				translatedStr = MLString.ml_string(8510, "PSS Speed HP #1 {p.u.}")

			Case 216 '8511 PSS Washed Out Speed
				translatedStr = MLString.ml_string(8511, "PSS Washed Out Speed {p.u.}")

			Case 217 '8512 PSS Electric Power
				translatedStr = MLString.ml_string(8512, "PSS Electric Power {p.u.}")

			Case 218 '8513 PSS Power HP #1
				translatedStr = MLString.ml_string(8513, "PSS Power HP #1 {p.u.}")

			Case 219 '8514 PSS Washed Out Power
				translatedStr = MLString.ml_string(8514, "PSS Washed Out Power {p.u.}")

			Case 220 '8515 PSS Integral Mechanical Power
				translatedStr = MLString.ml_string(8515, "PSS Integral Mechanical Power {p.u.}")

			Case 221 '8516  PSS Ramp Tracked Mechanical Power
				translatedStr = MLString.ml_string(8516, "PSS Ramp Tracked Mechanical Power {p.u.}")

			Case 222 '8517 PSS Filtered Mechanical Power
				translatedStr = MLString.ml_string(8517, "PSS Filtered Mechanical Power {p.u.}")

			' Code 223 uses id 8920. Code 457 has almost the same text under id 8518, so the
			' two codes are separate entries and cannot be merged without changing what one of
			' them returns.
			Case 223 ' Synthesized Speed
				translatedStr = MLString.ml_string(8920, "PSS  Synthesized Speed {p.u.}")

			Case 224 '8519 PSS Torsional Filter #1
				translatedStr = MLString.ml_string(8519, "PSS Torsional Filter #1 {p.u.}")

			Case 225 '8520 PSS Torsional Filter #2
				translatedStr = MLString.ml_string(8520, "PSS Torsional Filter #2 {p.u.}")

			Case 226 '8521 PSS Lead Lag #1
				translatedStr = MLString.ml_string(8521, "PSS Lead-Lag #1 {p.u.}")

			Case 227 '8522 PSS Lead Lag #2
				translatedStr = MLString.ml_string(8522, "PSS Lead-Lag #2 {p.u.}")

			Case 228 '8523 PSS Lead Lag #3
				translatedStr = MLString.ml_string(8523, "PSS Lead-Lag #3 {p.u.}")

			Case 229 '8524 PSS Lead Lag #4
				translatedStr = MLString.ml_string(8524, "PSS Lead-Lag #4 {p.u.}")

			Case 230 '8525 PSS Post Limit Output
				translatedStr = MLString.ml_string(8525, "PSS Post-Limit Output {p.u.}")

			Case 231 '8526 PSS Final Output
				translatedStr = MLString.ml_string(8526, "PSS Final Output {p.u.}")

			Case 232 '8527 Droop Compensation
				translatedStr = MLString.ml_string(8527, "Droop Compensation {p.u.}")

			Case 233 '8528 Line Drop Compensation 
				translatedStr = MLString.ml_string(8528, "Line Drop Compensation {p.u.}")

			Case 234 '8529 Cross Current Compensation
				translatedStr = MLString.ml_string(8529, "Cross Current Compensation {p.u.}")

			Case 235 '8530 AVR Error Signal  
				translatedStr = MLString.ml_string(8530, "AVR Error Signal {p.u.}")

			Case 236 '8531 AVR Post Summing Jct Output 
				translatedStr = MLString.ml_string(8531, "AVR Control Signal {p.u.}")

			Case 237 '8532 Manual Error Signal
				translatedStr = MLString.ml_string(8532, "Manual Error Signal {p.u.}")

			Case 238 '8533 Manual Post summing jct output
				translatedStr = MLString.ml_string(8533, "Manual Control Signal {p.u.}")

			Case 239 '8534 VAR Post summing junction
				translatedStr = MLString.ml_string(8534, "VAR Error Signal {p.u.}")

			Case 240 '8535 VAR Regulator Control Signal
				translatedStr = MLString.ml_string(8535, "VAR Regulator Control Signal {p.u.}")

			Case 241 '8536 PF Summing Junction
				translatedStr = MLString.ml_string(8536, "PF Error Signal {p.u.}")

			Case 242 '8537 PF Regulator Control Signal
				translatedStr = MLString.ml_string(8537, "PF Regulator Control Signal {p.u.}")

			Case 243 '8538 HXL limiter output
				translatedStr = MLString.ml_string(8538, "HXL Controller Output {p.u.}")

			Case 244 '8539 OVL controller output 
				translatedStr = MLString.ml_string(8539, "OVL Controller Output {p.u.}")

			Case 245 '8540 UVL controller output 
				translatedStr = MLString.ml_string(8540, "UVL Controller Output {p.u.}")

			Case 246 '8541 MEL controller output 
				translatedStr = MLString.ml_string(8541, "MEL Controller Output {p.u.}")

			Case 247 '8542 UEL controller output
				translatedStr = MLString.ml_string(8542, "UEL Controller Output {p.u.}")

			Case 248 '8543 VARL channel1 controller output 
				translatedStr = MLString.ml_string(8543, "VARL Controller Output {p.u.}")

			Case 249 '8544 GCL channel1 controller output 
				translatedStr = MLString.ml_string(8544, "GCL Controller Output {p.u.}")

			Case 250 '8545 OEL controller output 
				translatedStr = MLString.ml_string(8545, "OEL Controller 00 Output {p.u.}")

			Case 251 '8546 OEL3Step controller output 
				translatedStr = MLString.ml_string(8546, "OEL Controller 01 Output {p.u.}")

			Case 252 '8547 Instaneous Field Current Limiting
				translatedStr = MLString.ml_string(8547, "INST Controller Output {p.u.}")

			Case 253 '8548 Min Field Excitation Limiter
				translatedStr = MLString.ml_string(8548, "MFEL Controller Output {p.u.}")

			Case 254 '8549 Regulator PID prev error
				translatedStr = MLString.ml_string(8549, "Regulator PID Error {p.u.}")

			Case 255 '8550 Regulator PID integrator state
				translatedStr = MLString.ml_string(8550, "Regulator PID Integrator State {p.u.}")

			Case 256 '8551 Regulator PID derivative state
				translatedStr = MLString.ml_string(8551, "Regulator PID Derivative State {p.u.}")

			Case 257 '8552 Regulator PID output
				translatedStr = MLString.ml_string(8552, "Regulator PID Output {p.u.}")

			Case 258 '8553 FIRING COMMAND
				translatedStr = MLString.ml_string(8553, "Firing Command {p.u.}") '8553 Firing Command

			Case 259 '8554 Test Signal
				translatedStr = MLString.ml_string(8554, "Test Signal")

			' Code 260 and code 221 both name the ramp tracked mechanical power, under
			' different ids (8885 and 8516) with different unit tags. Each code returns only
			' its own id.
			Case 260 '8885 PSS Ramp Tracked Mechanical Power {p.u.} 
				translatedStr = MLString.ml_string(8885, "PSS Ramp Tracked Mechanical Power {p.u}")

			Case 261 '8572 Bus
				translatedStr = MLString.ml_string(8572, "Bus")

			Case 262 '8574 AVR REF
				' Codes 262 to 272 are regulator reference, position and error names. They
				' come in reference/position pairs for AC, manual, VAR and PF.
				translatedStr = MLString.ml_string(8574, "AC Reference")

			Case 263 '8575 AVR Position
				translatedStr = MLString.ml_string(8575, "AC Position")

			Case 264 '8576 AVR Error
				translatedStr = MLString.ml_string(8576, "AC Error")

			Case 265 '8577 MANUAL Reference
				translatedStr = MLString.ml_string(8577, "Manual Reference")

			Case 266 '8578 Manual Position
				translatedStr = MLString.ml_string(8578, "Manual Position")

			Case 267 '8579 VAR REF
				translatedStr = MLString.ml_string(8579, "VAR Reference")

			Case 268 '8580 VAR Position
				translatedStr = MLString.ml_string(8580, "VAR Position")

			Case 269 '8581 PF REF
				translatedStr = MLString.ml_string(8581, "PF Reference")

			Case 270 '8582 PF position
				translatedStr = MLString.ml_string(8582, "PF Position")

			Case 271 '8583 Auto/Manual Balance
				translatedStr = MLString.ml_string(8583, "Automatic/Manual Balance")

			Case 272 '8584 Tracker Error
				translatedStr = MLString.ml_string(8584, "Tracker Error")

			Case 273 '8845 pu
				' Code 273 ("p.u.", id 8845) and code 342 ("pu", id 8843) are separate unit
				' texts. Swapping one for the other changes the displayed unit label.
				translatedStr = MLString.ml_string(8845, "p.u.")

			Case 274 '8585 Exciter OEL Output
				' Codes 274 to 285 are limiter and PSS output names. Code 275, Generator OEL
				' Output, uses id 8586.
				translatedStr = MLString.ml_string(8585, "Exciter OEL Output")

			Case 275 '8586 Generator OEL Output
				translatedStr = MLString.ml_string(8586, "Generator OEL Output")

			Case 276 '8587 INS Output
				translatedStr = MLString.ml_string(8587, "INS Output") '8587 INS Output

			Case 277 '8588 MFEL Output 
				translatedStr = MLString.ml_string(8588, "MFEL Output") '8588 MFEL Output

			Case 278 '8589 HXL Output
				translatedStr = MLString.ml_string(8589, "HXL Output")

			Case 279 '8590 OVL Output
				translatedStr = MLString.ml_string(8590, "OVL Output")

			Case 280 '8591 UVL Output
				translatedStr = MLString.ml_string(8591, "UVL Output")

			Case 281 '8592 UEL Output 
				translatedStr = MLString.ml_string(8592, "UEL Output")

			Case 282 '8593 MEL Output 
				translatedStr = MLString.ml_string(8593, "MEL Output") '8593 MEL Output

			Case 283 '8594 GCL Output
				translatedStr = MLString.ml_string(8594, "GCL Output")

			Case 284 '8595 VRL Output
				translatedStr = MLString.ml_string(8595, "VRL Output") '8595 VRL Output

			Case 285 '8596 PSS Output
				translatedStr = MLString.ml_string(8596, "PSS Output") '8596 PSS

			Case 286 '8886 PSS Delta - Speed
				translatedStr = MLString.ml_string(8886, "PSS Delta Speed")

			Case 287 '8887 Hz
				translatedStr = MLString.ml_string(8887, "Hz")

			Case 288 '8888 PSS Compensated Speed
				translatedStr = MLString.ml_string(8888, "PSS Compensated Speed")

			Case 289 '8889 Cooling Air Temp
				' From code 289 on, a measured quantity is usually followed by its unit.
				' Example: Cooling Air Temperature is code 289 and Degrees is code 290.
				' Hydrogen Pressure is code 291 and PSI is code 292.
				translatedStr = MLString.ml_string(8889, "Cooling Air Temperature")

			Case 290 '8890 Degrees
				translatedStr = MLString.ml_string(8890, "Degrees")

			Case 291 '8891 Hydrogen Pressure
				translatedStr = MLString.ml_string(8891, "Hydrogen Pressure")

			Case 292 '8892 PSI
				translatedStr = MLString.ml_string(8892, "PSI")

			Case 293 '8844 Actual
				translatedStr = MLString.ml_string(8844, "Actual")

			Case 294 '379 Volts
				' Code 294 ("Voltage", id 379) is the quantity name and code 295 ("Volts", id
				' 8893) is its unit. They are two codes with two ids.
				translatedStr = MLString.ml_string(379, "Voltage")

			Case 295 '8893 Volts
				translatedStr = MLString.ml_string(8893, "Volts")

			Case 296 '8601 Current
				translatedStr = MLString.ml_string(8601, "Current")

			Case 297 '8894 Amps
				translatedStr = MLString.ml_string(8894, "Amps")

			Case 298 '8602 Active Power
				translatedStr = MLString.ml_string(8602, "MWatts")

			Case 299 '8895 MW
				translatedStr = MLString.ml_string(8895, "MW")

			Case 300 '8896 Mvars
				translatedStr = MLString.ml_string(8896, "Mvar")     'AS OF 6.2 Release, String is not yet translated

			Case 301 '8604 Apparent Power
				translatedStr = MLString.ml_string(8604, "MVA")

			Case 302 '8897 Power Factor
				translatedStr = MLString.ml_string(8897, "Power Factor")

			Case 303 '8846 pf
				translatedStr = MLString.ml_string(8846, "pf")

			Case 304 '376 Frequency
				translatedStr = MLString.ml_string(376, "Frequency")

			Case 305 '7994 Temperature
				translatedStr = MLString.ml_string(7994, "Temperature")

			Case 306 '8898 Resistance
				translatedStr = MLString.ml_string(8898, "Resistance")

			Case 307 '8899 ohms
				translatedStr = MLString.ml_string(8899, "Ohms")

			Case 308 '8900 Minimum Field to Ground Resistance
				translatedStr = MLString.ml_string(8900, "Min Field-Ground Resistance")

			Case 309 '8901 kohms
				translatedStr = MLString.ml_string(8901, "kOhms")

			Case 310 '8902 Maximum Field to Ground Resistance
				translatedStr = MLString.ml_string(8902, "Max Field-Ground Resistance")

			Case 311 '8614 Primary Current
				translatedStr = MLString.ml_string(8614, "Primary Current")

			Case 312 '8615 Secondary Current
				translatedStr = MLString.ml_string(8615, "Secondary Current")

			Case 313 '8903 Average Temperature
				translatedStr = MLString.ml_string(8903, "Average Temperature")

			Case 314 '8904 Phase Temperature
				' The phase temperatures are in phase order: A, B, C is codes 314 to 316, ids
				' 8904 to 8906.
				translatedStr = MLString.ml_string(8904, "Phase A Temperature")

			Case 315 '8905 Phase Temperature
				translatedStr = MLString.ml_string(8905, "Phase B Temperature")

			Case 316 '8906 Phase Temperature
				translatedStr = MLString.ml_string(8906, "Phase C Temperature")

			Case 317 '8624 Reg Pt Magnitude
				translatedStr = MLString.ml_string(8624, "Reg Pt Magnitude")

			Case 318 '8625 Met Pt Magnitude
				translatedStr = MLString.ml_string(8625, "Met Pt Magnitude")

			Case 319 '8626 PID Input
				translatedStr = MLString.ml_string(8626, "PID Input")

			Case 320 '8627 Fire Command
				translatedStr = MLString.ml_string(8627, "Fire Command")

			Case 321 '8907 Phase A Pt Diff
				' The phase differences run A, B, C twice: the Pt set is codes 321 to 323 (ids
				' 8907 to 8909), then the Ct set is codes 324 to 326 (ids 8910 to 8912).
				translatedStr = MLString.ml_string(8907, "Phase A Pt Diff")

			Case 322 '8908 Phase B Pt Diff
				translatedStr = MLString.ml_string(8908, "Phase B Pt Diff")

			Case 323 '8909 Phase C Pt Diff
				translatedStr = MLString.ml_string(8909, "Phase C Pt Diff")

			Case 324 '8910 Phase A Ct Diff
				translatedStr = MLString.ml_string(8910, "Phase A Ct Diff")

			Case 325 '8911 Phase B Ct Diff
				translatedStr = MLString.ml_string(8911, "Phase B Ct Diff")

			Case 326 '8912 Phase C Ct Diff
				translatedStr = MLString.ml_string(8912, "Phase C Ct Diff")

			Case 327 '8634  User Channel 1
				translatedStr = MLString.ml_string(8634, "User 1")

			Case 328 '8635 User Channel 2 
				translatedStr = MLString.ml_string(8635, "User 2")

			Case 329 '8636  User Channel 3
				translatedStr = MLString.ml_string(8636, "User 3")

			Case 330
				translatedStr = MLString.ml_string(8696, "Regulator Output")

			Case 331 '7917 Steady State time (sec)
				translatedStr = MLString.ml_string(7917, "Steady State Time (sec)")

			Case 332 '7918 Steady Steate Threshold (+-)
				translatedStr = MLString.ml_string(7918, "Steady State Threshold (+-)")

			Case 333
				translatedStr = MLString.ml_string(8660, "Steady State Time Delay (sec)")

			Case 334 '8128 Kp Step
				translatedStr = MLString.ml_string(8128, "Kp (Step)")

			Case 335 '7924 Step Magnitude
				translatedStr = MLString.ml_string(7924, "Step Magnitude")

			Case 336 '7925 Step Time
				translatedStr = MLString.ml_string(7925, "Step Time (sec)")

			Case 337 '8661 Ki
				translatedStr = MLString.ml_string(8661, "Ki")

			Case 338 '8662 Kp
				translatedStr = MLString.ml_string(8662, "Kp")

			Case 339 '8663 K1
				translatedStr = MLString.ml_string(8663, "K1")

			Case 340 '7927 Sample Rate "(ms*1.024)"
				translatedStr = MLString.ml_string(7927, "Sample Rate (ms*1.024)")

			Case 341 '8813 Primary
				translatedStr = MLString.ml_string(8813, "Primary")

			Case 342 '8843 pu
				translatedStr = MLString.ml_string(8843, "pu")

			Case 343 '8697 Generator OEL : Pick up
				' Limiter states come in triples of Pick-up, Timed Out and Limiting. The
				' limiters follow this order: Generator OEL, Exciter OEL, INST, MFEL, OVL,
				' UVL, HXL, VRL, MEL, UEL, GCL. Codes and ids step together, id = 8697 + (code
				' - 343). Example: OVL Timed Out is code 343 + 4*3 + 1 = 356, id 8710.
				translatedStr = MLString.ml_string(8697, "Generator OEL Pick-up")

			Case 344 '8698 Generator OEL : Timed Out
				translatedStr = MLString.ml_string(8698, "Generator OEL Timed Out")

			Case 345 '8699 Generator OEL : Limiting
				translatedStr = MLString.ml_string(8699, "Generator OEL Limiting")

			Case 346 '8700 Exciter OEL : Pick up
				translatedStr = MLString.ml_string(8700, "Exciter OEL Pick-up")

			Case 347 '8701 Exciter OEL : Timed Out
				translatedStr = MLString.ml_string(8701, "Exciter OEL Timed Out")

			Case 348 '8702 Exciter OEL : Limiting
				translatedStr = MLString.ml_string(8702, "Exciter OEL Limiting")

			Case 349 '8703  INST : Pick up
				translatedStr = MLString.ml_string(8703, "INST Pick-up")

			Case 350 '8704  INST : Timed Out
				translatedStr = MLString.ml_string(8704, "INST Timed Out")

			Case 351 '8705  INST : Limiting
				translatedStr = MLString.ml_string(8705, "INST Limiting")

			Case 352 '8706  MFEL : Pick up
				translatedStr = MLString.ml_string(8706, "MFEL Pick-up")

			Case 353 '8707  MFEL : Timed Out
				translatedStr = MLString.ml_string(8707, "MFEL Timed Out")

			Case 354 '8708  MFEL : Limiting
				translatedStr = MLString.ml_string(8708, "MFEL Limiting")

			Case 355 '8709 OVL : Pick up
				translatedStr = MLString.ml_string(8709, "OVL Pick-up")

			Case 356 '8710 OVL : Timed Out
				translatedStr = MLString.ml_string(8710, "OVL Timed Out")

			Case 357 '8711 OVL : Limiting
				translatedStr = MLString.ml_string(8711, "OVL Limiting")

			Case 358 '8712 UVL : Pick up
				translatedStr = MLString.ml_string(8712, "UVL Pick-up")

			Case 359 '8713 UVL : Timed Out
				translatedStr = MLString.ml_string(8713, "UVL Timed Out")

			Case 360 '8714 UVL : Limiting
				translatedStr = MLString.ml_string(8714, "UVL Limiting")

			Case 361 '8715 HXL : Pick up
				translatedStr = MLString.ml_string(8715, "HXL Pick-up")

			Case 362 '8716 HXL : Timed Out
				translatedStr = MLString.ml_string(8716, "HXL Timed Out")

			Case 363 '8717 HXL : Limiting
				translatedStr = MLString.ml_string(8717, "HXL Limiting")

			Case 364 '8718 VRL : Pick up
				translatedStr = MLString.ml_string(8718, "VRL Pick-up")

			Case 365 '8719 VRL : Timed Out
				translatedStr = MLString.ml_string(8719, "VRL Timed Out")

			Case 366 '8720 VRL : Limiting
				translatedStr = MLString.ml_string(8720, "VRL Limiting")

			Case 367 '8721 MEL : Pick up
				translatedStr = MLString.ml_string(8721, "MEL Pick-up")

			Case 368 '8722 MEL : Timed Out
				translatedStr = MLString.ml_string(8722, "MEL Timed Out")

			Case 369 '8723 MEL : Limiting
				translatedStr = MLString.ml_string(8723, "MEL Limiting")

			Case 370 '8724 UEL : Pick up
				translatedStr = MLString.ml_string(8724, "UEL Pick-up")

			Case 371 '8725 UEL : Timed Out
				translatedStr = MLString.ml_string(8725, "UEL Timed Out")

			Case 372 '8726 UEL : Limiting
				translatedStr = MLString.ml_string(8726, "UEL Limiting")

			Case 373 '8727 GCL : Pick up
				translatedStr = MLString.ml_string(8727, "GCL Pick-up")

			Case 374 '8728 GCL : Timed Out
				translatedStr = MLString.ml_string(8728, "GCL Timed Out")

			Case 375 '8729 GCL : Limiting
				translatedStr = MLString.ml_string(8729, "GCL Limiting")

			Case 376 '8730 Recalibration Inputs Clipped
				' Codes 376 to 394 are alarm names. Code 394 (id 8738) comes after 393
				' although its id is lower than 393's, so code order and id order differ here.
				translatedStr = MLString.ml_string(8730, "Recalibration Inputs Clipped")

			Case 377 '8731 41A Failed to close
				translatedStr = MLString.ml_string(8731, "41A Failed to Close")

			Case 378 '8732 41A Failed to Open
				translatedStr = MLString.ml_string(8732, "41A Failed to Open")

			Case 379 '8733 Failed to Field Flash
				translatedStr = MLString.ml_string(8733, "Failed to Field Flash")

			Case 380 '8734 Loss of Voltage Sensing
				translatedStr = MLString.ml_string(8734, "Loss of Voltage Sensing")

			Case 381 '8735 Loss of Regulation PT
				translatedStr = MLString.ml_string(8735, "Loss of Regulator PT")

			Case 382 '8736 Loss of Metering PT
				translatedStr = MLString.ml_string(8736, "Loss of Metering PT")

			Case 383 '8737 Phase Unbalance Voltage
				translatedStr = MLString.ml_string(8737, "Phase Unbalance - Voltage")

			Case 384 '8739 PSS Output Clipped
				translatedStr = MLString.ml_string(8739, "PSS Output Clipped")

			Case 385 '8740 Loss of AC Power Supply
				translatedStr = MLString.ml_string(8740, "Loss of AC Power Supply")

			Case 386 '8741 Loss of DC  Power Supply
				translatedStr = MLString.ml_string(8741, "Loss of DC Power Supply")

			Case 387 '8742 Main Field to Ground
				translatedStr = MLString.ml_string(8742, "Main Field to Ground")

			Case 388 '8743 Exciter Field to Ground
				translatedStr = MLString.ml_string(8743, "Exciter Field to Ground")

			Case 389 '8744 PPT Over Temp (low)
				translatedStr = MLString.ml_string(8744, "PPT Over Temp (low)")

			Case 390 '8745 PPT Over Temp (high)
				translatedStr = MLString.ml_string(8745, "PPT Over Temp (high)")

			Case 391 '8746 Bridge Alarm
				translatedStr = MLString.ml_string(8746, "Bridge Alarm")

			Case 392 '8747 Bridge Over Temp
				translatedStr = MLString.ml_string(8747, "Bridge Over Temp")

			Case 393 '8748 Loss of Bridge Cooling
				translatedStr = MLString.ml_string(8748, "Loss of Bridge Cooling")

			Case 394 '8738 Phase Unbalance Current
				translatedStr = MLString.ml_string(8738, "Phase Unbalance - Current")

			Case 395 '8749 Generator OEL
				' Codes 395 to 401 are short limiter names. Code 163 (OEL), code 155 (MFEL),
				' code 149 (HXL), code 152 (MEL) and code 171 (UEL) cover the other limiters.
				translatedStr = MLString.ml_string(8749, "Generator OEL")

			Case 396 '8750 Exciter OEL
				translatedStr = MLString.ml_string(8750, "Exciter OEL")

			Case 397 '8751 INST
				translatedStr = MLString.ml_string(8751, "INST")

			Case 398 '8753 OVL
				translatedStr = MLString.ml_string(8753, "OVL")

			Case 399 '8754 UVL
				translatedStr = MLString.ml_string(8754, "UVL")

			Case 400 '8756 VRL
				translatedStr = MLString.ml_string(8756, "VRL")

			Case 401 '8759 GCL
				translatedStr = MLString.ml_string(8759, "GCL")

			Case 402 '8760 Field current Transducer
				translatedStr = MLString.ml_string(8760, "Field Current Transducer")

			Case 403 '8761 De-Excitation
				' Codes 402 to 406 are trip source names.
				translatedStr = MLString.ml_string(8761, "De-Excitation")

			Case 404 '8762 Crowbar
				translatedStr = MLString.ml_string(8762, "Crowbar")

			Case 405 '8763 PPT Over Temp
				translatedStr = MLString.ml_string(8763, "PPT Over Temp")

			Case 406 '8764 Emergency Stop
				translatedStr = MLString.ml_string(8764, "Emergency Stop")

			Case 407 '8765 Generator OEL xfer to Redundant
				' Transfer causes come in pairs: to Redundant at the odd code, then to Manual
				' at the next even code. Codes and ids step together, id = 8765 + (code -
				' 407). Example: UEL xfer to Manual is code 426, id 8784.
				translatedStr = MLString.ml_string(8765, "Generator OEL xfer to Redundant")

			Case 408 '8766 Generator OEL xfer to Manual
				translatedStr = MLString.ml_string(8766, "Generator OEL xfer to Manual")

			Case 409 '8767 Exciter OEL xfer to Redundant
				translatedStr = MLString.ml_string(8767, "Exciter OEL xfer to Redundant")

			Case 410 '8768 Exciter OEL xfer to Manual
				translatedStr = MLString.ml_string(8768, "Exciter OEL xfer to Manual")

			Case 411 '8769 INST xfer to Redundant
				translatedStr = MLString.ml_string(8769, "INST xfer to Redundant")

			Case 412 '8770 INST xfer to Manual
				translatedStr = MLString.ml_string(8770, "INST xfer to Manual")

			Case 413 '8771 MFEL xfer to Redundant
				translatedStr = MLString.ml_string(8771, "MFEL xfer to Redundant")

			Case 414 '8772 MFEL xfer to Manual
				translatedStr = MLString.ml_string(8772, "MFEL xfer to Manual")

			Case 415 '8773 OVL xfer to Redundant
				translatedStr = MLString.ml_string(8773, "OVL xfer to Redundant")

			Case 416 '8774 OVL xfer to Manual
				translatedStr = MLString.ml_string(8774, "OVL xfer to Manual")

			Case 417 '8775 UVL xfer to Redundant
				translatedStr = MLString.ml_string(8775, "UVL xfer to Redundant")

			Case 418 '8776 UVL xfer to Manual
				translatedStr = MLString.ml_string(8776, "UVL xfer to Manual")

			Case 419 '8777 HXL xfer to Redundant
				translatedStr = MLString.ml_string(8777, "HXL xfer to Redundant")

			Case 420 '8778 HXL xfer to Manual
				translatedStr = MLString.ml_string(8778, "HXL xfer to Manual")

			Case 421 '8779 VRL xfer to Redundant
				translatedStr = MLString.ml_string(8779, "VRL xfer to Redundant")

			Case 422 '8780 VRL xfer to Manual
				translatedStr = MLString.ml_string(8780, "VRL xfer to Manual")

			Case 423 '8781 MEL xfer to Redundant
				translatedStr = MLString.ml_string(8781, "MEL xfer to Redundant")

			Case 424 '8782 MEL xfer to Manual
				translatedStr = MLString.ml_string(8782, "MEL xfer to Manual")

			Case 425 '8783 UEL xfer to Redundant
				translatedStr = MLString.ml_string(8783, "UEL xfer to Redundant")

			Case 426 '8784 UEL xfer to Manual
				translatedStr = MLString.ml_string(8784, "UEL xfer to Manual")

			Case 427 '8785 GCL xfer to Redundant
				translatedStr = MLString.ml_string(8785, "GCL xfer to Redundant")

			Case 428 '8786 GCL xfer to Manual
				translatedStr = MLString.ml_string(8786, "GCL xfer to Manual")

			Case 429 '8787 LOS xfer to Redundant
				translatedStr = MLString.ml_string(8787, "LOS xfer to Redundant")

			Case 430 '8788 LOS xfer to Manual
				translatedStr = MLString.ml_string(8788, "LOS xfer to Manual")

			Case 431 '8789 Transfer to Redundant Disabled
				' Codes 431 to 455 are status flag names.
				translatedStr = MLString.ml_string(8789, "Transfer to Redundant Disabled")

			Case 432 '8790 HMI Transfer Disabled
				translatedStr = MLString.ml_string(8790, "HMI Transfer Disabled")

			Case 433 '8791 Channel Not Ready
				translatedStr = MLString.ml_string(8791, "Channel Not Ready")

			Case 434 '8792 41A Closed
				translatedStr = MLString.ml_string(8792, "41A Closed")

			Case 435 '8793 52G Closed
				translatedStr = MLString.ml_string(8793, "52G Closed")

			Case 436 '8794 Auto
				translatedStr = MLString.ml_string(8794, "Auto")

			Case 437 '8795 Manual
				translatedStr = MLString.ml_string(8795, "Manual")

			Case 438 '8139 Remote
				translatedStr = MLString.ml_string(8139, "Remote")

			Case 439 '8796 Channel in Control
				translatedStr = MLString.ml_string(8796, "Channel in Control")

			Case 440 '8797 PSS Enabled
				translatedStr = MLString.ml_string(8797, "PSS Enabled")

			Case 441 '8798 PSS Active
				translatedStr = MLString.ml_string(8798, "PSS Active")

			Case 442 '8799 Voltage Matching Enabled
				translatedStr = MLString.ml_string(8799, "Voltage Matching Enabled")

			Case 443 '8800 Voltage Matching Complete
				translatedStr = MLString.ml_string(8800, "Voltage Matching Complete")

			Case 444 '8801 Synchronizer Enabled
				translatedStr = MLString.ml_string(8801, "Synchronizer Enabled")

			Case 445 '8802 Synchronizer Active
				translatedStr = MLString.ml_string(8802, "Synchronizer Active")

			Case 446 '8803 VAR Controller Enabled
				translatedStr = MLString.ml_string(8803, "VAR Controller Enabled")

			Case 447 '8804 VAR Controller Active
				translatedStr = MLString.ml_string(8804, "VAR Controller Active")

			Case 448 '8805 PF Controller Enabled
				translatedStr = MLString.ml_string(8805, "PF Controller Enabled")

			Case 449 '8806 PF Controller Active
				translatedStr = MLString.ml_string(8806, "PF Controller Active")

			Case 450 '8807 Simulation Enabled
				translatedStr = MLString.ml_string(8807, "Simulation Enabled")

			Case 451 '8808 USB Ready
				translatedStr = MLString.ml_string(8808, "USB Ready")

			Case 452 '8809 USB Done
				translatedStr = MLString.ml_string(8809, "USB Done")

			Case 453 '8810 USB Safe to Remove
				translatedStr = MLString.ml_string(8810, "USB Safe to Remove")

			Case 454 '8811 Synchronizer Voltage Matched
				translatedStr = MLString.ml_string(8811, "Synchronizer Voltage Matched")

			Case 455 '8812 Synchronizer Frequency Matched
				translatedStr = MLString.ml_string(8812, "Synchronizer Frequency Matched")

			Case 456 '8913 Memory Map
				translatedStr = MLString.ml_string(8913, "Modbus Map")

			Case 457 '8518 PSS Synthesized Speed {p.u.} 
				translatedStr = MLString.ml_string(8518, "PSS Synthesized Speed {p.u.}")

			Case 458 '8921
				' Codes 458 to 462 are the latest labels added. A new label goes after code
				' 462, not into a gap.
				translatedStr = MLString.ml_string(8921, "Logic True")

			Case 459 '8922
				translatedStr = MLString.ml_string(8922, "Logic False")

			Case 460 '8923
				translatedStr = MLString.ml_string(8923, "Time Response Active")

			Case 461 '8928
				translatedStr = MLString.ml_string(8928, "Settings Report")

			Case 462 '8929
				translatedStr = MLString.ml_string(8929, "White Noise Response")

			' Any code that is not listed gets the same "**ERROR**" marker that the combo
			' lookup uses. Callers can tell an unknown code from a real label by that exact
			' text. The marker does not go through ml_string, so it is never translated.
			Case Else
				translatedStr = "**ERROR**"

		End Select

		' Every path, including Case Else, assigns translatedStr, so a value is always
		' returned and never Nothing from this method itself.
		Return translatedStr
	End Function

End Class
