' Saves the V-belt calculation held on Main as an XML document rooted at VBelt, and loads such a
' document back. The document has an Input section for the entered data and a Result section for
' recommendations, the selected belt, tension and print header. Save goes through SaveXML, which
' builds the tree with InputXMLWrite and then ResultXMLWrite. Read goes through ReadXML, which
' calls InputXMLRead and then ResultXMLRead to fill private objects; only after the FromXML
' conversions succeed does Read copy those objects onto Main. While reading, item and parent track
' the element being parsed, so each caught error is re-raised with the file name and that path.
' Layouts must be read first, because later checks look up pulley numbers and the layout count in
' the new Input.
Imports System.Xml
Imports ClassLibrary

''' <summary>
''' Overrides the base Save and Read, using OpenFileName from the base as the file path.
''' </summary>
Public Class FileIO
	Inherits GarneLor.FileIO
	'----------------------------------------------------------------------------
	'　インスタンス変数
	'----------------------------------------------------------------------------
	Public UIAreaRead As String				'UIAreaの読み込み内容(比較用)
	''' <summary>
	''' Holds the UIStandard text read from the file; InputXMLRead compares it numerically with
	''' config.UIStandard only when UIArea is "4".
	''' </summary>
	Public UIStandardRead As String			'UIStandardの読み込み内容(比較用)

	''' <summary>
	''' Objects being filled during a read; Read copies them to Main only after every read and
	''' conversion step has succeeded.
	''' </summary>
	Private Input As Input
	Private ServiceFactor As ServiceFactor
	Private Adjust As Adjust
	Private Recommend As Recommend
	''' <summary>
	''' InputXMLRead creates a new Result, and ResultXMLRead replaces it again, so the object Read
	''' copies to Main is the one built from the Result section.
	''' </summary>
	Private Result As Result

	'XML読込時にListをOrderByするのに使用
	Private Structure ConPulley
		Public No As Integer
		Public TransPower As Double
	End Structure

	'----------------------------------------------------------------------------
	'　Name		: Save
	'　Synopsis	: 計算書ファイルの保存
	'----------------------------------------------------------------------------
	Public Overrides Function Save() As Integer
		' Writes over the file that is currently open and passes on SaveXML's return code: 0 for
		' success, -1 for any failure.
		Return SaveXML(OpenFileName)
	End Function
	'----------------------------------------------------------------------------
	'　Name		: SaveXML
	'　Synopsis	: XMLの保存
	'　Args		: FileName		ファイル名
	'　Return	: 0				正常保存
	'----------------------------------------------------------------------------
	Private Function SaveXML(ByVal fileName As String) As Integer
		' Builds the whole tree in memory and calls document.Save only after both sections are
		' complete, so an exception while building the tree leaves the file on disk untouched.
		Dim document As New XmlDocument
		Dim declaration As XmlDeclaration
		Dim rootElement As XmlElement

		'XML宣言を生成する
		declaration = document.CreateXmlDeclaration("1.0", "utf-8", Nothing)
		document.AppendChild(declaration)

		'ルート要素を生成する
		rootElement = document.CreateElement("VBelt")
		document.AppendChild(rootElement)

		' Every exception inside the Try, including one raised by the form call below, is turned
		' into the return value -1.
		Try
			'ＶベルトはAdjust情報が正常である必要あり(ほかはデタラメでも保存できる)
			If (Main.Adjust.RecommendID = -1) Then
				My.Forms.Main.SelectAdjust()
			End If

			'データノード生成
			InputXMLWrite(document, rootElement)
			ResultXMLWrite(document, rootElement)

			document.Save(fileName)

		Catch ex As Exception
			Return -1
		End Try

		Return 0
	End Function
	'----------------------------------------------------------------------------
	'　Name		: InputXMLWrite
	'　Synopsis	: XMLの保存　Inputを生成する
	'----------------------------------------------------------------------------
	Private Function InputXMLWrite(ByRef document As XmlDocument, ByRef rootElement As XmlElement) As Integer
		'Inputノード生成
		Dim inputElement As XmlElement
		' Writes the Input section from the current Main objects and from config; the child
		' element names must match the strings InputXMLRead looks for.
		inputElement = document.CreateElement("Input")
		rootElement.AppendChild(inputElement)
		'UILengthノード生成
		Dim uiLengthElement As XmlElement
		uiLengthElement = document.CreateElement("UILength")
		inputElement.AppendChild(uiLengthElement)
		'UILength値生成
		Dim uilengthText As XmlText
		' The unit settings (UILength, UIForce, UIArea, UIStandard) come from the current config,
		' not from any previously loaded file.
		uilengthText = document.CreateTextNode(ClassLibrary.config.UILength)
		uiLengthElement.AppendChild(uilengthText)

		'UIForceノード生成
		Dim uiForceElement As XmlElement
		uiForceElement = document.CreateElement("UIForce")
		inputElement.AppendChild(uiForceElement)
		'UIForce値生成
		Dim uiForceText As XmlText
		uiForceText = document.CreateTextNode(ClassLibrary.config.UIForce)
		uiForceElement.AppendChild(uiForceText)

		'UIAreaノード生成
		Dim uiAreaElement As XmlElement
		uiAreaElement = document.CreateElement("UIArea")
		inputElement.AppendChild(uiAreaElement)
		'UIArea値生成
		Dim uiAreaText As XmlText
		uiAreaText = document.CreateTextNode(ClassLibrary.config.UIArea)
		uiAreaElement.AppendChild(uiAreaText)

		'UIStandardノード生成
		Dim uiStandardElement As XmlElement
		uiStandardElement = document.CreateElement("UIStandard")
		inputElement.AppendChild(uiStandardElement)
		'UIStandard値生成
		Dim uiStandardText As XmlText
		uiStandardText = document.CreateTextNode(CStr(ClassLibrary.config.UIStandard))
		uiStandardElement.AppendChild(uiStandardText)

		'Specノード生成
		Dim specElement As XmlElement
		specElement = document.CreateElement("Spec")
		inputElement.AppendChild(specElement)
		'Spec値生成
		Dim specText As XmlText
		' SpecID, FormID and Rotation are written with the default ToString of their values.
		specText = document.CreateTextNode(Main.Input.InputData.SpecID.ToString())
		specElement.AppendChild(specText)

		'Formノード生成
		Dim formElement As XmlElement
		formElement = document.CreateElement("Form")
		inputElement.AppendChild(formElement)
		'Form値生成
		Dim formText As XmlText
		formText = document.CreateTextNode(Main.Input.InputData.FormID.ToString())
		formElement.AppendChild(formText)

		'Rotationノード生成
		Dim rotationElement As XmlElement
		rotationElement = document.CreateElement("Rotation")
		inputElement.AppendChild(rotationElement)
		'Rotation値生成
		Dim rotationText As XmlText
		rotationText = document.CreateTextNode(Main.Input.InputData.Rotation.ToString())
		rotationElement.AppendChild(rotationText)

		'Layoutノード生成
		Dim layoutElement As XmlElement
		layoutElement = document.CreateElement("Layout")
		inputElement.AppendChild(layoutElement)

		' Writes one Pulley element per layout, in the order GetLayoutList returns them.
		' InputXMLRead sorts these by No and requires the count to equal the highest No.
		For Each layout As Layout In Main.Input.GetLayoutList()
			'Pulleyノード生成
			Dim pulleyElement As XmlElement
			pulleyElement = document.CreateElement("Pulley")
			layoutElement.AppendChild(pulleyElement)

			'Noノード生成
			Dim NoAttribute As XmlAttribute
			NoAttribute = document.CreateAttribute("No")
			NoAttribute.Value = layout.No.ToString()
			pulleyElement.Attributes.Append(NoAttribute)

			'X値生成
			Dim XAttribute As XmlAttribute
			XAttribute = document.CreateAttribute("X")
			XAttribute.Value = layout.Xcoord.ToString()
			pulleyElement.Attributes.Append(XAttribute)

			'Y値生成
			Dim YAttribute As XmlAttribute
			YAttribute = document.CreateAttribute("Y")
			YAttribute.Value = layout.Ycoord.ToString()
			pulleyElement.Attributes.Append(YAttribute)

			'InOut値生成
			Dim InOutAttribute As XmlAttribute
			InOutAttribute = document.CreateAttribute("InOut")
			InOutAttribute.Value = layout.InOut.ToString()
			pulleyElement.Attributes.Append(InOutAttribute)

			'PulleyDia値生成
			Dim PulleyDiaAttribute As XmlAttribute
			PulleyDiaAttribute = document.CreateAttribute("PulleyDia")
			PulleyDiaAttribute.Value = layout.PulleyDia.ToString()
			pulleyElement.Attributes.Append(PulleyDiaAttribute)

		Next

		'TransmissionPowerノード生成
		Dim transmissionPowerElement As XmlElement
		' TransmissionPower groups InputMode, PowerUnit, the Load entries, the Con entries and
		' ExceptSF.
		transmissionPowerElement = document.CreateElement("TransmissionPower")
		inputElement.AppendChild(transmissionPowerElement)

		'InputModeノード生成
		Dim InputModeElement As XmlElement
		InputModeElement = document.CreateElement("InputMode")
		transmissionPowerElement.AppendChild(InputModeElement)
		'InputMode値生成
		Dim InputModeText As XmlText
		InputModeText = document.CreateTextNode(Main.Input.InputData.InputMode.ToString())
		InputModeElement.AppendChild(InputModeText)

		'PowerUnitノード生成
		Dim PowerUnitElement As XmlElement
		PowerUnitElement = document.CreateElement("PowerUnit")
		transmissionPowerElement.AppendChild(PowerUnitElement)
		'PowerUnit値生成
		Dim TransPowerText As XmlText
		TransPowerText = document.CreateTextNode(Main.Input.InputData.PowerUnit.ToString())
		PowerUnitElement.AppendChild(TransPowerText)

		' Writes one Load element per entry, carrying its No and its LoadChk flag.
		Dim LoadList As List(Of GarneLor.Load)
		LoadList = Main.Input.GetLoadList()
		For idx As Integer = 0 To LoadList.Count - 1
			'Loadノード生成
			Dim loadElement As XmlElement
			loadElement = document.CreateElement("Load")
			transmissionPowerElement.AppendChild(loadElement)

			'Noノード生成
			Dim pulleyNoAttribute As XmlAttribute = document.CreateAttribute("No")
			pulleyNoAttribute.Value = LoadList(idx).No.ToString()
			loadElement.Attributes.Append(pulleyNoAttribute)

			Dim load As GarneLor.Load = LoadList(idx)
			'LoadChk値生成
			Dim LoadChkAttribute As XmlAttribute = document.CreateAttribute("LoadChk")
			LoadChkAttribute.Value = load.LoadChk.ToString()
			loadElement.Attributes.Append(LoadChkAttribute)

		Next

		' Each drive becomes a Con element whose No is the drive's Cond, with DrRpm and UseRate
		' attributes and one Pulley child per transmitted power.
		Dim ConList As List(Of GarneLor.Drive)
		ConList = Main.Input.GetDriveList()
		For idx As Integer = 0 To ConList.Count - 1
			Dim drive As GarneLor.Drive
			drive = ConList(idx)

			'Conノード生成
			Dim conElement As XmlElement
			conElement = document.CreateElement("Con")
			transmissionPowerElement.AppendChild(conElement)

			'Noノード生成
			Dim conNoAttribute As XmlAttribute
			conNoAttribute = document.CreateAttribute("No")
			conNoAttribute.Value = drive.Cond.ToString()
			conElement.Attributes.Append(conNoAttribute)

			'DrRpm値生成
			Dim DrRpmAttribute As XmlAttribute
			DrRpmAttribute = document.CreateAttribute("DrRpm")
			DrRpmAttribute.Value = drive.Rpm.ToString()
			conElement.Attributes.Append(DrRpmAttribute)

			'UseRate値生成
			Dim UseRateAttribute As XmlAttribute
			UseRateAttribute = document.CreateAttribute("UseRate")
			UseRateAttribute.Value = drive.Rate.ToString()
			conElement.Attributes.Append(UseRateAttribute)

			'Pulleyノードを生成
			Dim PulleyList As List(Of Double) = drive.TransPowerList
			For pulleyidx As Integer = 0 To PulleyList.Count - 1

				Dim TransPower As Double = PulleyList.Item(pulleyidx)

				'Pulleyノード生成
				Dim pulleyElement As XmlElement
				pulleyElement = document.CreateElement("Pulley")
				conElement.AppendChild(pulleyElement)

				'Noノード生成
				Dim noAttribute As XmlAttribute
				noAttribute = document.CreateAttribute("No")
				noAttribute.Value = (pulleyidx + 1).ToString()
				pulleyElement.Attributes.Append(noAttribute)

				'Power値生成
				Dim TransPowerAttribute As XmlAttribute
				TransPowerAttribute = document.CreateAttribute("Power")
				TransPowerAttribute.Value = TransPower.ToString()
				pulleyElement.Attributes.Append(TransPowerAttribute)

			Next

		Next

		'ExceptSFノード生成
		Dim exceptSFElement As XmlElement
		exceptSFElement = document.CreateElement("ExceptSF")
		transmissionPowerElement.AppendChild(exceptSFElement)
		'ExceptSF値生成
		Dim exceptSFText As XmlText
		' The Input-level SF value is written under the name ExceptSF.
		exceptSFText = document.CreateTextNode(Main.Input.InputData.SF.ToString())
		exceptSFElement.AppendChild(exceptSFText)

		'ServiceFactorノード生成
		Dim serviceFactorElement As XmlElement
		' ServiceFactor is a sibling of TransmissionPower under Input and holds TotalSF,
		' Application, DrivingUnit, RunningTime, the environments and the idler counts.
		serviceFactorElement = document.CreateElement("ServiceFactor")
		inputElement.AppendChild(serviceFactorElement)

		'TotalSFノード生成
		Dim TotalSFElement As XmlElement
		TotalSFElement = document.CreateElement("TotalSF")
		serviceFactorElement.AppendChild(TotalSFElement)
		'TotalSF値生成
		Dim TotalSFText As XmlText
		TotalSFText = document.CreateTextNode(Main.ServiceFactor.TotalSF.ToString())
		TotalSFElement.AppendChild(TotalSFText)

		'Applicationノード生成
		Dim ApplicationElement As XmlElement
		ApplicationElement = document.CreateElement("Application")
		serviceFactorElement.AppendChild(ApplicationElement)
		'Application値生成
		Dim ApplicationText As XmlText
		ApplicationText = document.CreateTextNode(Main.ServiceFactor.Application.ToString())
		ApplicationElement.AppendChild(ApplicationText)

		'DrivingUnitノード生成
		Dim DrivingUnitElement As XmlElement
		DrivingUnitElement = document.CreateElement("DrivingUnit")
		serviceFactorElement.AppendChild(DrivingUnitElement)
		'DrivingUnit値生成
		Dim DrivingUnitText As XmlText
		DrivingUnitText = document.CreateTextNode(Main.ServiceFactor.DrivingUnit.ToString())
		DrivingUnitElement.AppendChild(DrivingUnitText)

		'RunningTimeノード生成
		Dim RunningTimeElement As XmlElement
		RunningTimeElement = document.CreateElement("RunningTime")
		serviceFactorElement.AppendChild(RunningTimeElement)
		'RunningTime値生成
		Dim RunningTimeText As XmlText
		RunningTimeText = document.CreateTextNode(Main.ServiceFactor.RunningTime.ToString())
		RunningTimeElement.AppendChild(RunningTimeText)

		' Element and attribute names such as UseEnvirament and LinerMove must be kept exactly as
		' written here, because the reader looks them up by the same strings.
		Dim UseEnvList As List(Of Integer) = Main.ServiceFactor.UseEnvironments
		' An empty environment list is still written as one UseEnvirament element with Idx 0. The
		' reader skips Idx "0", so the list loads back empty while the element still exists.
		If UseEnvList.Count <> 0 Then
			For idx As Integer = 0 To UseEnvList.Count - 1
				Dim UseEnvirament As Integer = UseEnvList.Item(idx)

				'UseEnvirament生成
				Dim UseEnvElement As XmlElement
				UseEnvElement = document.CreateElement("UseEnvirament")
				serviceFactorElement.AppendChild(UseEnvElement)
				'Idx値生成
				Dim UseEnvAttribute As XmlAttribute
				UseEnvAttribute = document.CreateAttribute("Idx")
				UseEnvAttribute.Value = UseEnvirament.ToString()
				UseEnvElement.Attributes.Append(UseEnvAttribute)

			Next
		Else
			'UseEnvirament生成
			Dim UseEnvElement As XmlElement
			UseEnvElement = document.CreateElement("UseEnvirament")
			serviceFactorElement.AppendChild(UseEnvElement)
			'Idx値生成
			Dim UseEnvAttribute As XmlAttribute
			UseEnvAttribute = document.CreateAttribute("Idx")
			UseEnvAttribute.Value = "0"
			UseEnvElement.Attributes.Append(UseEnvAttribute)
		End If

		' Each idler entry is written with its Idx and Num; the reader needs the Idx values, once
		' sorted, to run 1, 2, 3 and so on with no gaps.
		Dim NumOfIdlersList As List(Of GarneLor.NumberOfIdlers) = Main.ServiceFactor.GetNumberOfIdlers()
		For idx As Integer = 0 To NumOfIdlersList.Count - 1
			Dim NumOfIdlers As GarneLor.NumberOfIdlers = NumOfIdlersList.Item(idx)
			'NumberOfIdlersノード生成
			Dim NumOfIdlElement As XmlElement
			NumOfIdlElement = document.CreateElement("NumberOfIdlers")
			serviceFactorElement.AppendChild(NumOfIdlElement)
			'Idx値生成
			Dim NumOfIdlAttribute As XmlAttribute
			NumOfIdlAttribute = document.CreateAttribute("Idx")
			NumOfIdlAttribute.Value = NumOfIdlers.Idx.ToString()
			NumOfIdlElement.Attributes.Append(NumOfIdlAttribute)

			'Num値生成
			Dim NumAttribute As XmlAttribute
			NumAttribute = document.CreateAttribute("Num")
			NumAttribute.Value = NumOfIdlers.Num.ToString()
			NumOfIdlElement.Attributes.Append(NumAttribute)
		Next

		'Adjustmentsノード生成
		Dim adjustmentsElement As XmlElement
		adjustmentsElement = document.CreateElement("Adjustments")
		inputElement.AppendChild(adjustmentsElement)

		'TargetLengthノード生成
		Dim TargetLengthElement As XmlElement
		TargetLengthElement = document.CreateElement("TargetLength")
		adjustmentsElement.AppendChild(TargetLengthElement)
		'TargetLength値生成
		Dim TargetLengthText As XmlText
		Dim TargetLengthStr As String = ""
		' A target length of 0 means none has been entered. In that case the standard belt list is
		' built for the current recommendation, and the nearest standard length is written after
		' conversion with config.FromLength.
		If Main.Adjust.Adjustments.TargetLength = 0.0# Then
			' crtStdBeltList must run before NearlyStdBeltLength so that the lookup works on this
			' recommendation's list; this is why SaveXML first makes sure RecommendID is not -1.
			Main.Adjust.crtStdBeltList(Main.Recommend.GetRecommend(Main.Adjust.RecommendID))
			TargetLengthStr = CStr(ClassLibrary.config.FromLength(Main.Adjust.NearlyStdBeltLength().StdBeltLength))
		Else
			' A target length that was entered is written as stored, without any unit conversion.
			TargetLengthStr = Main.Adjust.Adjustments.TargetLength.ToString()
		End If
		TargetLengthText = document.CreateTextNode(TargetLengthStr)
		TargetLengthElement.AppendChild(TargetLengthText)

		'MoveTypeノード生成
		Dim MoveTypeElement As XmlElement
		MoveTypeElement = document.CreateElement("MoveType")
		adjustmentsElement.AppendChild(MoveTypeElement)
		'MoveType値生成
		Dim MoveTypeText As XmlText

		' MoveType is written as stored only when either the linear or the rotational move names a
		' pulley (FNo greater than 0); otherwise 0 is written.
		If Main.Adjust.Adjustments.LinearMove.FNo > 0 Or Main.Adjust.Adjustments.RotationalMove.FNo > 0 Then
			MoveTypeText = document.CreateTextNode(Main.Adjust.Adjustments.MoveType.ToString())
		Else
			MoveTypeText = document.CreateTextNode((0).ToString())
		End If

		MoveTypeElement.AppendChild(MoveTypeText)

		'LinerMoveノード生成
		Dim LinerMoveElement As XmlElement
		LinerMoveElement = document.CreateElement("LinerMove")
		adjustmentsElement.AppendChild(LinerMoveElement)

		'Noノード生成
		Dim NoLinerAttribute As XmlAttribute
		NoLinerAttribute = document.CreateAttribute("No")
		' No is always written. Direction is written only when FNo is positive and otherwise
		' forced to "0", so a move that is not in use saves neutral values.
		NoLinerAttribute.Value = Main.Adjust.Adjustments.LinearMove.FNo.ToString()
		LinerMoveElement.Attributes.Append(NoLinerAttribute)

		'Direction値生成
		Dim DirectionAttribute As XmlAttribute
		DirectionAttribute = document.CreateAttribute("Direction")
		If Main.Adjust.Adjustments.LinearMove.FNo > 0 Then
			DirectionAttribute.Value = Main.Adjust.Adjustments.LinearMove.Direction.ToString()
		Else
			DirectionAttribute.Value = "0"
		End If
		LinerMoveElement.Attributes.Append(DirectionAttribute)

		'RotationalMoveノード生成
		Dim RotationalMoveElement As XmlElement
		RotationalMoveElement = document.CreateElement("RotationalMove")
		adjustmentsElement.AppendChild(RotationalMoveElement)
		'Rotation値生成
		Dim RotationAttribute As XmlAttribute
		RotationAttribute = document.CreateAttribute("Rotation")
		' The Rotation, X, Y and Length attributes follow the same rule: the stored DX, DY and
		' DLength go out only when RotationalMove.FNo is positive, and "0" otherwise.
		If Main.Adjust.Adjustments.RotationalMove.FNo > 0 Then
			RotationAttribute.Value = Main.Adjust.Adjustments.RotationalMove.Rotation.ToString()
		Else
			RotationAttribute.Value = "0"
		End If
		RotationalMoveElement.Attributes.Append(RotationAttribute)

		'Noノード生成
		Dim NoRotationAttribute As XmlAttribute
		NoRotationAttribute = document.CreateAttribute("No")
		NoRotationAttribute.Value = Main.Adjust.Adjustments.RotationalMove.FNo.ToString()
		RotationalMoveElement.Attributes.Append(NoRotationAttribute)

		'X値生成
		Dim XRotationAttribute As XmlAttribute
		XRotationAttribute = document.CreateAttribute("X")
		If Main.Adjust.Adjustments.RotationalMove.FNo > 0 Then
			XRotationAttribute.Value = Main.Adjust.Adjustments.RotationalMove.DX.ToString()
		Else
			XRotationAttribute.Value = "0"
		End If
		RotationalMoveElement.Attributes.Append(XRotationAttribute)

		'Y値生成
		Dim YRotationAttribute As XmlAttribute
		YRotationAttribute = document.CreateAttribute("Y")
		If Main.Adjust.Adjustments.RotationalMove.FNo > 0 Then
			YRotationAttribute.Value = Main.Adjust.Adjustments.RotationalMove.DY.ToString()
		Else
			YRotationAttribute.Value = "0"
		End If
		RotationalMoveElement.Attributes.Append(YRotationAttribute)

		'Length値生成
		Dim LengthRotationAttribute As XmlAttribute
		LengthRotationAttribute = document.CreateAttribute("Length")
		If Main.Adjust.Adjustments.RotationalMove.FNo > 0 Then
			LengthRotationAttribute.Value = Main.Adjust.Adjustments.RotationalMove.DLength.ToString()
		Else
			LengthRotationAttribute.Value = "0"
		End If
		RotationalMoveElement.Attributes.Append(LengthRotationAttribute)

		'SpringChkノード生成
		Dim SpringChkElement As XmlElement
		SpringChkElement = document.CreateElement("SpringChk")
		adjustmentsElement.AppendChild(SpringChkElement)
		'SpringChk値生成
		Dim SpringChkText As XmlText
		' SpringChk and the gate for the SpringInput values are taken from Main.Adjust.SpringMove,
		' while the values themselves come from Main.Adjust.Adjustments.SpringMove.
		SpringChkText = document.CreateTextNode(Main.Adjust.SpringMove.SpringChk.ToString())
		SpringChkElement.AppendChild(SpringChkText)

		Dim SpringInputElement As XmlElement
		SpringInputElement = document.CreateElement("SpringInput")
		adjustmentsElement.AppendChild(SpringInputElement)

		'Pivot値生成
		Dim PivotAttribute As XmlAttribute
		PivotAttribute = document.CreateAttribute("Pivot")
		' When SpringChk is 0, Pivot, Tension, X and Y are all written as "0".
		If Main.Adjust.SpringMove.SpringChk > 0 Then
			PivotAttribute.Value = CStr(Main.Adjust.Adjustments.SpringMove.DLength)
		Else
			PivotAttribute.Value = "0"
		End If
		SpringInputElement.Attributes.Append(PivotAttribute)

		'Tension値生成
		Dim tensionAttribute As XmlAttribute
		tensionAttribute = document.CreateAttribute("Tension")
		If Main.Adjust.SpringMove.SpringChk > 0 Then
			tensionAttribute.Value = CStr(Main.Adjust.Adjustments.SpringMove.DTension)
		Else
			tensionAttribute.Value = "0"
		End If
		SpringInputElement.Attributes.Append(tensionAttribute)

		'X値生成
		Dim SpringXAttribute As XmlAttribute
		SpringXAttribute = document.CreateAttribute("X")
		If Main.Adjust.SpringMove.SpringChk > 0 Then
			' The custom format "0.####################" writes the value in fixed-point form with
			' up to 20 decimal places, so very small coordinates are not written in exponent form.
			SpringXAttribute.Value = Main.Adjust.Adjustments.SpringMove.Springx.ToString("0.####################")
		Else
			SpringXAttribute.Value = "0"
		End If
		SpringInputElement.Attributes.Append(SpringXAttribute)

		'Y値生成
		Dim SpringYAttribute As XmlAttribute
		SpringYAttribute = document.CreateAttribute("Y")
		If Main.Adjust.SpringMove.SpringChk > 0 Then
			SpringYAttribute.Value = Main.Adjust.Adjustments.SpringMove.Springy.ToString("0.####################")
		Else
			SpringYAttribute.Value = "0"
		End If
		SpringInputElement.Attributes.Append(SpringYAttribute)

		Return 0
	End Function

	'----------------------------------------------------------------------------
	'　Name		: ResultXMLWrite
	'　Synopsis	: XMLの保存　Resultを生成する
	'----------------------------------------------------------------------------
	Private Function ResultXMLWrite(ByRef document As XmlDocument, ByRef rootElement As XmlElement) As Integer
		'Resultノード生成
		Dim resultElement As XmlElement
		' Writes the Result section: every recommendation with its pulley positions, the selected
		' belt, the belt count, the life, the tension settings and the print header.
		resultElement = document.CreateElement("Result")
		rootElement.AppendChild(resultElement)

		'Recommendノード生成
		Dim recommendElement As XmlElement
		recommendElement = document.CreateElement("Recommend")
		resultElement.AppendChild(recommendElement)

		'SpecとPulleyのデータを生成
		For idx As Integer = 0 To Main.Recommend.GetCount - 1

			' Recommendations are written in index order from 0 to GetCount - 1, each as a Spec
			' element with SpecID, FormID and ReCalc attributes.
			Dim reco As BeltRecommend = Main.Recommend.GetList(idx)

			'Specノード生成
			Dim specElement As XmlElement
			specElement = document.CreateElement("Spec")
			recommendElement.AppendChild(specElement)

			Dim SpecIDAttribute As XmlAttribute
			SpecIDAttribute = document.CreateAttribute("SpecID")
			SpecIDAttribute.Value = reco.SpecID.ToString()
			specElement.Attributes.Append(SpecIDAttribute)

			Dim formIDAttribute As XmlAttribute
			formIDAttribute = document.CreateAttribute("FormID")
			formIDAttribute.Value = reco.FormID.ToString()
			specElement.Attributes.Append(formIDAttribute)

			'ReCalc値
			Dim ReCalcAttribute As XmlAttribute
			ReCalcAttribute = document.CreateAttribute("ReCalc")
			ReCalcAttribute.Value = reco.ReCalc.ToString()
			specElement.Attributes.Append(ReCalcAttribute)

			'Pulleyノード生成
			Dim beltList As List(Of Layout) = reco.LayoutList
			For beltidx As Integer = 0 To beltList.Count - 1
				Dim belt As Layout
				belt = beltList(beltidx)

				'Pulleyノード生成
				Dim pulleyElement As XmlElement
				pulleyElement = document.CreateElement("Pulley")
				specElement.AppendChild(pulleyElement)

				'Noノード生成
				Dim NoAttribute As XmlAttribute
				NoAttribute = document.CreateAttribute("No")
				NoAttribute.Value = CStr(belt.No)
				pulleyElement.Attributes.Append(NoAttribute)

				'X値生成
				Dim XAttribute As XmlAttribute
				XAttribute = document.CreateAttribute("X")
				XAttribute.Value = belt.Xcoord.ToString("0.####################")
				pulleyElement.Attributes.Append(XAttribute)

				'Y値生成
				Dim YAttribute As XmlAttribute
				YAttribute = document.CreateAttribute("Y")
				YAttribute.Value = belt.Ycoord.ToString("0.####################")
				pulleyElement.Attributes.Append(YAttribute)
			Next
		Next

		'SelectBeltノード生成
		Dim specListElement As XmlElement
		' SelectBelt records the SpecID and FormID of the recommendation at
		' Main.Recommend.RecommendID.
		specListElement = document.CreateElement("SelectBelt")
		resultElement.AppendChild(specListElement)

		'Specノード生成
		Dim SelFormIDAttribute As XmlAttribute
		SelFormIDAttribute = document.CreateAttribute("SpecID")
		' The SpecID attribute receives the SpecID and the FormID attribute receives the FormID,
		' whatever the names of the variables holding them.
		SelFormIDAttribute.Value = Main.Recommend.GetRecommend(Main.Recommend.RecommendID).SpecID.ToString()
		specListElement.Attributes.Append(SelFormIDAttribute)

		Dim SelSpecIDAttribute As XmlAttribute
		SelSpecIDAttribute = document.CreateAttribute("FormID")
		SelSpecIDAttribute.Value = Main.Recommend.GetRecommend(Main.Recommend.RecommendID).FormID.ToString()
		specListElement.Attributes.Append(SelSpecIDAttribute)

		'NumOfBeltsノード生成
		Dim numOfBeltsElement As XmlElement
		numOfBeltsElement = document.CreateElement("NumOfBelts")
		resultElement.AppendChild(numOfBeltsElement)
		'NumOfBelts値生成
		Dim numOfBeltsText As XmlText
		' The belt count and the life are written as element text with the default formatting of
		' their values.
		numOfBeltsText = document.CreateTextNode(Main.Result.Number.ToString())
		numOfBeltsElement.AppendChild(numOfBeltsText)

		'Lifeノード生成
		Dim LifeElement As XmlElement
		LifeElement = document.CreateElement("Life")
		resultElement.AppendChild(LifeElement)
		'Life値生成
		Dim LifeText As XmlText
		LifeText = document.CreateTextNode(Main.Result.Life.ToString())
		LifeElement.AppendChild(LifeText)

		'TensionConノード生成
		Dim tensionConElement As XmlElement
		tensionConElement = document.CreateElement("TensionCon")
		resultElement.AppendChild(tensionConElement)

		'SelectTensionノード生成
		Dim SelectTensionAttribute As XmlAttribute
		SelectTensionAttribute = document.CreateAttribute("SelectTension")
		' The TensionCon attributes are taken from the F-prefixed fields of Main.Result
		' (FSelectTension, FDInitialTension, FSpringNo).
		SelectTensionAttribute.Value = Main.Result.FSelectTension.ToString()
		tensionConElement.Attributes.Append(SelectTensionAttribute)

		'InitialTensionノード生成
		Dim InitialTensionAttribute As XmlAttribute
		InitialTensionAttribute = document.CreateAttribute("InitialTension")
		InitialTensionAttribute.Value = Main.Result.FDInitialTension.ToString()
		tensionConElement.Attributes.Append(InitialTensionAttribute)

		'SpringNoノード生成
		Dim SpringNoAttribute As XmlAttribute
		SpringNoAttribute = document.CreateAttribute("SpringNo")
		SpringNoAttribute.Value = Main.Result.FSpringNo.ToString()
		tensionConElement.Attributes.Append(SpringNoAttribute)

		'PreparePrintノード生成
		Dim PreparePrintElement As XmlElement
		' The element is named Print, and it holds the Customer, Title and DocNumber text exactly
		' as stored on Main.PreparePrint.
		PreparePrintElement = document.CreateElement("Print")
		resultElement.AppendChild(PreparePrintElement)

		'Customerノード生成
		Dim CustomerElement As XmlElement
		CustomerElement = document.CreateElement("Customer")
		PreparePrintElement.AppendChild(CustomerElement)
		'Customer値生成
		Dim CustomerText As XmlText
		CustomerText = document.CreateTextNode(Main.PreparePrint.Customer.ToString())
		CustomerElement.AppendChild(CustomerText)

		'Titleノード生成
		Dim TItleElement As XmlElement
		TItleElement = document.CreateElement("Title")
		PreparePrintElement.AppendChild(TItleElement)
		'Title値生成
		Dim TitleText As XmlText
		TitleText = document.CreateTextNode(Main.PreparePrint.Title.ToString())
		TItleElement.AppendChild(TitleText)

		'DocNumberノード生成
		Dim DocNumberElement As XmlElement
		DocNumberElement = document.CreateElement("DocNumber")
		PreparePrintElement.AppendChild(DocNumberElement)
		'DocNumber値生成
		Dim DocNumberText As XmlText
		DocNumberText = document.CreateTextNode(Main.PreparePrint.DocNumber.ToString())
		DocNumberElement.AppendChild(DocNumberText)

		Return 0
	End Function

	'----------------------------------------------------------------------------
	'　Name		: Read
	'　Synopsis	: 計算書ファイルの読み込み
	'----------------------------------------------------------------------------
	Public Overrides Function Read() As Integer
		' Errors found while parsing leave ReadXML as exceptions and are not turned into return
		' codes; only a negative FromXML result gives -2.
		ReadXML(OpenFileName)
		' Input and then Adjust convert their values using the length and force units read from
		' the file; if either fails, Read returns -2 before anything on Main is replaced.
		If (Input.FromXML(UILengthRead, UIForceRead)) < 0 Then
			Return -2
		End If
		If (Adjust.FromXML(UILengthRead, UIForceRead)) < 0 Then
			Return -2
		End If
		' The return value of Result.FromXML is not checked.
		Result.FromXML(UILengthRead, UIForceRead)
		' Main is updated only at this point. The recommendations go to Main.RecommendRead rather
		' than Main.Recommend.
		Main.Input = Input
		Main.ServiceFactor = ServiceFactor
		Main.RecommendRead = Recommend
		Main.Adjust = Adjust
		Main.Result = Result
		Main.PreparePrint = PreparePrint
		Return 0
	End Function

	'----------------------------------------------------------------------------
	'　Name		: ReadXML
	'　Synopsis	: XMLファイルの読込
	'　Args		: FileName		ファイル名
	'----------------------------------------------------------------------------
	Private Sub ReadXML(ByVal FileName As String)
		' FileXML.LoadXML supplies the parsed document that both section readers work on.
		Dim document As New XmlDocument
		'XMLファイルを開く
		document = FileXML.LoadXML(FileName)


		'  Input
		InputXMLRead(document, FileName)

		' ResultXMLRead must run after InputXMLRead, because it checks pulley numbers and layout
		' counts against the Input that was just built.
		ResultXMLRead(document, FileName)

	End Sub

	'----------------------------------------------------------------------------
	'　Name		: InputXMLRead
	'　Synopsis	: XMLの解析 Inputを読み込む
	'----------------------------------------------------------------------------
	Private Sub InputXMLRead(ByVal doc As XmlDocument, ByVal FileName As String)

		' Starts every holder afresh so no values from an earlier read remain. Main.RecommendRead
		' is also reset here, so it is cleared even if reading fails later.
		Input = Nothing
		Input = New Input
		ServiceFactor = Nothing
		ServiceFactor = New ServiceFactor
		Recommend = Nothing
		Recommend = New Recommend
		Main.RecommendRead = Nothing
		Main.RecommendRead = New Recommend

		Adjust = Nothing
		Adjust = New Adjust

		Result = Nothing
		Result = New Result
		PreparePrint = Nothing
		PreparePrint = New GarneLor.PreparePrint

		' item names the element or attribute being read, and parent holds its path for error
		' messages; both are updated before each access so that the Catch blocks report the right
		' place.
		Dim item As String = ""
		Dim parent As String = ""
		Dim specID As Integer
		Dim formID As Integer
		Dim node As XmlNode = Nothing
		Dim val As String
		Try
			'Root
			parent = "VBelt"
			' FileXML.chkItem with a ByRef node finds the VBelt root; the Input element is then
			' looked up under it.
			FileXML.chkItem(doc, node, parent)
			'Input
			parent = "Input"
			FileXML.chkItem(node, parent)
			Dim InputElement As XmlElement = FileXML.getNode(node, parent)

			'UIAreaを取得
			item = "UIArea"
			parent = "Input/UIArea"
			FileXML.chkItem(InputElement, item)
			val = FileXML.getValue(InputElement, item)
			Check.chkUIArea(val)

			' The raw UIArea text is kept for the comparison below and for the area exception.
			UIAreaRead = val
			'UIStandardを取得
			item = "UIStandard"
			parent = "Input/UIStandard"
			FileXML.chkItem(InputElement, item)
			val = FileXML.getValue(InputElement, item)
			Check.chkUIStandard(val)

			UIStandardRead = val

			'画面AreaがXYLフォルダ内のAreaと異なる場合エラー
			If Not UIAreaRead = config.UIArea Then
				' The file's area text must equal config.UIArea exactly. For area "4", the
				' standard must also match numerically: for example, a file with UIStandard "2"
				' fails when config.UIStandard is 1.
				Throw New AreaDifferentException()
			End If

			If (UIAreaRead = "4") And (CDbl(UIStandardRead) <> config.UIStandard) Then
				Throw New AreaDifferentException()
			End If


			'UILengthを取得
			item = "UILength"
			parent = "Input/UILength"
			FileXML.chkItem(InputElement, item)
			val = FileXML.getValue(InputElement, item)
			Check.chkUILength(val)
			' The length and force unit strings are kept for the FromXML conversions that Read
			' performs afterwards.
			UILengthRead = val

			'UIForceを取得
			item = "UIForce"
			parent = "Input/UIForce"
			FileXML.chkItem(InputElement, item)
			val = FileXML.getValue(InputElement, item)
			Check.chkUIForce(val)
			UIForceRead = val

			' SpecIDを取得
			item = "Spec"
			parent = "Input/Spec"
			FileXML.chkItem(InputElement, item)
			val = FileXML.getValue(InputElement, item)
			Check.IsNum2(val, 2)
			' The SpecID must exist in the master data, and FormID is then checked against that
			' spec's forms; 0 is accepted for either without a lookup.
			MasterCheckSpecID(CInt(val))
			specID = CInt(val)
			Input.SpecID = specID


			' FormIDを取得
			item = "Form"
			parent = "Input/Form"
			FileXML.chkItem(InputElement, item)
			val = FileXML.getValue(InputElement, item)
			Check.IsNum2(val, 2)
			MasterCheckFormID(specID, CInt(val))
			formID = CInt(val)
			Input.FormID = formID


			' Rotationを取得
			item = "Rotation"
			parent = "Input/Rotation"
			FileXML.chkItem(InputElement, item)
			val = FileXML.getValue(InputElement, item)
			Check.chkRotation(val)
			Input.Rotation = Utils.ToInt(val)


			' Layoutを取得
			item = "Layout"
			parent = "Input/Layout"
			Dim LayoutElement As XmlElement = FileXML.getNode(InputElement, item)

			' Pulleyを取得
			item = "Pulley"
			parent = "Input/Layout/Pulley"
			' Pulley elements are collected first and validated as a set once all of them are
			' read.
			Dim PulleyElementList As XmlNodeList = FileXML.getNodeList(LayoutElement, item)

			Dim baseLayoutList As New List(Of Layout)
			Dim dataList As New List(Of Layout)

			For Each Pulley As XmlElement In PulleyElementList

				Dim layout As New Layout
				' Noを取得
				item = "No"
				parent = "Input/Layout/Pulley/No"
				FileXML.hasAttribute(Pulley, item)
				val = FileXML.getAttribute(Pulley, item)
				' Each attribute is read in the same way: check that it exists, fetch its text,
				' pass it to Check, then convert and store it.
				Check.chkRange(val, 1, 20, 2, 999999999)
				layout.No = Utils.ToInt(val)


				' Xを取得
				item = "X"
				parent = "Input/Layout/Pulley/X"
				FileXML.hasAttribute(Pulley, item)
				val = FileXML.getAttribute(Pulley, item)
				Check.chkRange(val, -99999.99, 99999.99, 0, 2)
				layout.Xcoord = CDbl(val)

				' Yを取得
				item = "Y"
				parent = "Input/Layout/Pulley/Y"
				FileXML.hasAttribute(Pulley, item)
				val = FileXML.getAttribute(Pulley, item)
				Check.chkRange(val, -99999.99, 99999.99, 0, 2)
				layout.Ycoord = CDbl(val)

				' InOutを取得
				item = "InOut"
				parent = "Input/Layout/Pulley/InOut"
				FileXML.hasAttribute(Pulley, item)
				val = FileXML.getAttribute(Pulley, item)
				Check.chkRange(val, 0, 1, 2, 999999999)
				layout.InOut = Utils.ToInt(val)

				' PulleyDiaを取得
				item = "PulleyDia"
				parent = "Input/Layout/Pulley/PulleyDia"
				FileXML.hasAttribute(Pulley, item)
				val = FileXML.getAttribute(Pulley, item)
				Check.chkRange(val, 0.01, 3000, 0, 2)
				layout.PulleyDia = CDbl(val)

				baseLayoutList.Add(layout)

			Next

			' The pulleys are sorted by No, and the count must equal the highest No. For example,
			' Nos 3, 1, 2 pass (count 3, last 3), while Nos 1 and 3 fail (count 2, last 3).
			dataList = (From s As Layout In baseLayoutList Order By s.No).ToList()

			Dim layCount As Integer = dataList.Count
			Dim backLay As Layout = dataList.Item(dataList.Count - 1)
			' With no Pulley elements, Item(-1) raises ArgumentOutOfRangeException. That type is
			' not mapped by name, so it leaves through the final Catch unchanged.
			If Not layCount = backLay.No Then
				parent = "Input/Layout/Pulley/No"
				Throw New InvaildDataException()
			End If

			' The layouts are added in No order; ChkLayoutNo and GetLayoutCount depend on this
			' list for everything read afterwards.
			For Each PulleyList As Layout In dataList
				'レイアウトのリスト作成
				Input.AddLayout(PulleyList)
			Next

			' TransmissionPowerを取得
			item = "TransmissionPower"
			parent = "Input/TransmissionPower"
			Dim TransmissionPowerElement As XmlElement = FileXML.getNode(InputElement, item)

			' InputModeを取得
			item = "InputMode"
			parent = "Input/TransmissionPower/InputMode"
			FileXML.chkItem(TransmissionPowerElement, item)
			val = FileXML.getValue(TransmissionPowerElement, item)
			Check.chkRange(val, 0, 1, 2, 999999999)
			' InputMode is converted with CDbl and PowerUnit with Utils.ToInt.
			Input.InputMode = CDbl(val)

			' PowerUnitを取得
			item = "PowerUnit"
			parent = "Input/TransmissionPower/PowerUnit"
			FileXML.chkItem(TransmissionPowerElement, item)
			val = FileXML.getValue(TransmissionPowerElement, item)
			Check.chkPowerUnit(val)
			Input.PowerUnit = Utils.ToInt(val)

			' Loadを取得
			item = "Load"
			parent = "Input/TransmissionPower/Load"
			' Load entries follow the same rule as the pulleys: they are sorted by No, and the
			' count must equal the highest No.
			Dim LoadList As XmlNodeList = FileXML.getNodeList(TransmissionPowerElement, item)
			Dim baseList As New List(Of GarneLor.Load)
			Dim dataTwoList As New List(Of GarneLor.Load)

			For Each Load As XmlElement In LoadList

				Dim lyt As New GarneLor.Load
				' Noを取得
				item = "No"
				parent = "Input/TransmissionPower/Load/No"
				FileXML.hasAttribute(Load, item)
				val = FileXML.getAttribute(Load, item)
				Check.chkRange(val, 1, 20, 2, 999999999)
				lyt.No = Utils.ToInt(val)

				' LoadChkを取得
				item = "LoadChk"
				parent = "Input/TransmissionPower/Load/LoadChk"
				FileXML.hasAttribute(Load, item)
				val = FileXML.getAttribute(Load, item)
				Check.chkRange(val, 0, 1, 2, 999999999)
				lyt.LoadChk = Utils.ToInt(val)

				baseList.Add(lyt)

			Next

			dataTwoList = ( _
				From s As GarneLor.Load In baseList _
				Order By s.No).ToList()

			Dim loadback As Integer = dataTwoList.Count
			Dim dat As GarneLor.Load = dataTwoList.Item(dataTwoList.Count - 1)

			If Not loadback = dat.No Then
				parent = "Input/TransmissionPower/Load/No"
				Throw New InvaildDataException()
			End If

			For Each loadData As GarneLor.Load In dataTwoList
				Input.AddLoadList(loadData)
			Next

			'Conを取得
			item = "Con"
			parent = "Input/TransmissionPower/Con"
			' Each Con element becomes one drive; its Pulley children must name layouts that were
			' already added to Input.
			Dim conList As XmlNodeList = FileXML.getNodeList(TransmissionPowerElement, item)
			Dim dList As New List(Of GarneLor.Drive)
			Dim readList As New List(Of GarneLor.Drive)

			For Each condElement As XmlElement In conList
				Dim drive As New GarneLor.Drive

				' Noを取得
				item = "No"
				parent = "Input/TransmissionPower/Con/No"
				FileXML.hasAttribute(condElement, item)
				val = FileXML.getAttribute(condElement, item)
				Check.chkRange(val, 1, 10, 2, 999999999)
				drive.Cond = Utils.ToInt(val)

				' DrRpmを取得
				item = "DrRpm"
				parent = "Input/TransmissionPower/Con/DrRpm"
				FileXML.hasAttribute(condElement, item)
				val = FileXML.getAttribute(condElement, item)
				Check.chkRange(val, 0.1, 20000, 0, 1)
				' The speed is cut to one decimal place before it is stored as a Single; for
				' example, "1450.37" becomes 1450.3.
				val = CStr(Utils.Truncate(Convert.ToDecimal(val), 1))
				drive.Rpm = CSng(val)

				' UseRateを取得
				item = "UseRate"
				parent = "Input/TransmissionPower/Con/UseRate"
				FileXML.hasAttribute(condElement, item)
				val = FileXML.getAttribute(condElement, item)

				Check.chkRange(val, 0, 100, 0, 1)
				' When AppConfig.OutUserType is "2", the rate is set to 100 whatever the file
				' says, although the file's value has already been checked above.
				drive.Rate = CSng(IIf(AppConfig.OutUserType = "2", 100.0, val))

				' TransPowerを取得
				item = "Pulley"
				parent = "Input/TransmissionPower/Con/Pulley"
				Dim pulleyConList As XmlNodeList = FileXML.getNodeList(condElement, item)
				Dim pulleyBaseList As New List(Of ConPulley)
				Dim pulleyList As New List(Of ConPulley)

				For Each PulleyElement As XmlElement In pulleyConList
					Dim pulley As New ConPulley

					' Noを取得
					item = "No"
					parent = "Input/TransmissionPower/Con/Pulley/No"
					FileXML.hasAttribute(PulleyElement, item)
					val = FileXML.getAttribute(PulleyElement, item)
					Check.chkRange(val, 1, 20, 2, 999999999)
					' The pulley number must already exist in the layouts just read; otherwise the
					' read fails at this path.
					If Not ChkLayoutNo(CInt(val)) Then
						parent = "Input/TransmissionPower/Con/Pulley/No"
						Throw New InvaildDataException()
					End If
					pulley.No = Utils.ToInt(val)

					' Powerを取得
					item = "Power"
					parent = "Input/TransmissionPower/Con/Pulley/Power"
					FileXML.hasAttribute(PulleyElement, item)
					val = FileXML.getAttribute(PulleyElement, item)

					' The range check is applied to a converted value, not to the number in the
					' file: config.ToPower receives the drive speed scaled by the ratio of pulley
					' 1's diameter to this pulley's diameter. For example, 1000 rpm with diameters
					' 100 and 200 passes 500.
					Dim dbpower As Decimal = Convert.ToDecimal(val)
					Dim dtempPower As Decimal = Utils.Truncate(CDec(config.ToPower(dbpower, _
						drive.Rpm * (Input.GetLayout(1).PulleyDia / Input.GetLayout(pulley.No).PulleyDia))), 2)

					Check.chkRange(CStr(dtempPower), 0, 3000, 0, 999999999)
					' The value stored is the file's power cut to two decimal places, not the
					' converted value that was checked.
					val = CStr(Utils.Truncate(Convert.ToDecimal(val), 2))

					pulley.TransPower = CDbl(val)

					pulleyBaseList.Add(pulley)

				Next

				' The powers are sorted by pulley No and then copied into a plain list, so the
				' first entry belongs to the lowest-numbered pulley; this matches the writer's
				' numbering from position.
				pulleyList = (From s As ConPulley In pulleyBaseList Order By s.No).ToList()

				Dim dubPulley As New List(Of Double)

				For Each dattwo As ConPulley In pulleyList
					dubPulley.Add(dattwo.TransPower)
				Next

				drive.TransPowerList = dubPulley

				dList.Add(drive)

			Next

			' Drives are sorted by Cond, and the count must equal the highest Cond, following the
			' same rule as the layouts.
			readList = (From s As GarneLor.Drive In dList Order By s.Cond).ToList()

			Dim listcount As Integer = readList.Count
			Dim objList As GarneLor.Drive = readList.Item(readList.Count - 1)

			If Not listcount = objList.Cond Then
				parent = "Input/TransmissionPower/Con/No"
				Throw New InvaildDataException()
			End If

			' Each drive is added, and then every one of its powers is registered with Input under
			' that drive's Cond.
			For Each drvInfo As GarneLor.Drive In readList

				Input.AddDrive(drvInfo)

				For Each trans As Double In drvInfo.TransPowerList
					Input.AddTransPower(trans, drvInfo.Cond)
				Next

			Next

			' ExceptSFを取得
			item = "ExceptSF"
			parent = "Input/TransmissionPower/ExceptSF"
			FileXML.chkItem(TransmissionPowerElement, item)
			val = FileXML.getValue(TransmissionPowerElement, item)
			Check.chkRange(val, 1, 10, 0, 1)
			' ExceptSF, and TotalSF below, are cut to one decimal place before being stored as
			' Double.
			Input.SF = CDbl(Utils.Truncate(CDec(val), 1))


			' ServiceFactorを取得
			item = "ServiceFactor"
			parent = "Input/ServiceFactor"
			Dim ServiceFactorElement As XmlElement = FileXML.getNode(InputElement, item)

			' TotalSFを取得
			item = "TotalSF"
			parent = "Input/ServiceFactor/TotalSF"
			FileXML.chkItem(ServiceFactorElement, item)
			val = FileXML.getValue(ServiceFactorElement, item)
			Check.chkRange(val, 0, 10, 0, 1)
			ServiceFactor.TotalSF = CDbl(Utils.Truncate(CDec(val), 1))

			' Applicationを取得
			item = "Application"
			parent = "Input/ServiceFactor/Application"
			FileXML.chkItem(ServiceFactorElement, item)
			val = FileXML.getValue(ServiceFactorElement, item)
			Check.chkRange(val, 0, 4, 2, 999999999)
			ServiceFactor.Application = Utils.ToInt(val)

			' DrivingUnitを取得
			item = "DrivingUnit"
			parent = "Input/ServiceFactor/DrivingUnit"
			FileXML.chkItem(ServiceFactorElement, item)
			val = FileXML.getValue(ServiceFactorElement, item)
			Check.chkRange(val, 0, 2, 2, 999999999)
			ServiceFactor.DrivingUnit = Utils.ToInt(val)


			' RunningTimeを取得
			item = "RunningTime"
			parent = "Input/ServiceFactor/RunningTime"
			FileXML.chkItem(ServiceFactorElement, item)
			val = FileXML.getValue(ServiceFactorElement, item)
			Check.chkRange(val, 0, 3, 2, 999999999)
			ServiceFactor.RunningTime = Utils.ToInt(val)

			' UseEnviramentを取得
			item = "UseEnvirament"
			parent = "Input/ServiceFactor/UseEnvirament"
			Dim UseEnvList As XmlNodeList = FileXML.getNodeList(ServiceFactorElement, item)

			For Each UseEnv As XmlElement In UseEnvList

				' Idxを取得
				item = "Idx"
				parent = "Input/ServiceFactor/UseEnvirament/Idx"
				FileXML.hasAttribute(UseEnv, item)
				val = FileXML.getAttribute(UseEnv, item)
				Check.chkRange(val, 0, 5, 2, 999999999)
				' Idx "0" is the placeholder the writer uses for an empty list, so it is skipped
				' and not stored as an environment.
				If Not val = "0" Then
					ServiceFactor.UseEnvironments.Add(CInt(val))
				End If

			Next

			' NumberOfIdlersを取得
			item = "NumberOfIdlers"
			parent = "Input/ServiceFactor/NumberOfIdlers"
			Dim NumOfIdlersList As XmlNodeList = FileXML.getNodeList(ServiceFactorElement, item)
			Dim reList As New List(Of GarneLor.NumberOfIdlers)
			Dim resultList As New List(Of GarneLor.NumberOfIdlers)
			' dataInt is the Idx expected next in the sorted idler list, starting from 1.
			Dim dataInt As Integer = 1

			For Each NumOfIdl As XmlElement In NumOfIdlersList
				Dim NumberOfIdlers As New GarneLor.NumberOfIdlers

				' Idxを取得
				item = "Idx"
				parent = "Input/ServiceFactor/NumberOfIdlers/Idx"
				FileXML.hasAttribute(NumOfIdl, item)
				val = FileXML.getAttribute(NumOfIdl, item)
				Check.chkRange(val, 0, 4, 2, 999999999)
				NumberOfIdlers.Idx = CInt(val)

				' Numを取得
				item = "Num"
				parent = "Input/ServiceFactor/NumberOfIdlers/Num"
				FileXML.hasAttribute(NumOfIdl, item)
				val = FileXML.getAttribute(NumOfIdl, item)
				Check.chkRange(val, 0, 999, 2, 999999999)
				NumberOfIdlers.Num = CInt(val)
				reList.Add(NumberOfIdlers)

			Next

			'Idx順にソートする

			resultList = ( _
				From s As GarneLor.NumberOfIdlers In reList Order By s.Idx).ToList()

			For Each numData As GarneLor.NumberOfIdlers In resultList
				' After sorting, the Idx values must be exactly 1, 2, 3 and so on. For example, 2,
				' 1, 3 pass, while 1, 3 fail at the second entry. An Idx of 0 can pass the range
				' check but still fails here. No entries at all is accepted.
				If Not dataInt = numData.Idx Then
					parent = "Input/ServiceFactor/NumberOfIdlers/Idx"
					Throw New InvaildDataException()
				End If
				ServiceFactor.SetNumberOfIdlers(numData)
				dataInt += 1
			Next
			' AdjustMentsを取得
			item = "Adjustments"
			parent = "Input/Adjustments"
			Dim AdjustmentsElement As XmlElement = FileXML.getNode(InputElement, item)


			' TargetLengthを取得
			item = "TargetLength"
			parent = "Input/Adjustments/TargetLength"
			FileXML.chkItem(AdjustmentsElement, item)
			val = FileXML.getValue(AdjustmentsElement, item)
			Check.chkRange(val, 0.01, 999999.99, 0, 2)
			' The target length is stored as read, without unit conversion.
			Adjust.TargetLength = CDbl(val)

			' MoveTypeを取得
			item = "MoveType"
			parent = "Input/Adjustments/MoveType"
			FileXML.chkItem(AdjustmentsElement, item)
			val = FileXML.getValue(AdjustmentsElement, item)
			Check.chkRange(val, 0, 1, 2, 999999999)
			Adjust.MoveType = CInt(val)
			' Each adjustment value is stored both in its plain field and in its F-prefixed field.
			Adjust.FMoveType = CInt(val)

			' LinerMoveを取得
			item = "LinerMove"
			parent = "Input/Adjustments/LinerMove"
			FileXML.chkItem(AdjustmentsElement, item)
			Dim LinerMoveElement As XmlElement = FileXML.getNode(AdjustmentsElement, item)

			Dim Liner As New GarneLor.LinearMove
			' FNoを取得
			item = "No"
			parent = "Input/Adjustments/LinerMove/No"
			FileXML.hasAttribute(LinerMoveElement, item)
			val = FileXML.getAttribute(LinerMoveElement, item)
			' The layout count is passed to the range check. A nonzero No must also match an
			' existing layout number.
			Check.chkRange(val, 0, Input.GetLayoutCount(), 2, 999999999)
			If Not CDbl(val) = 0 Then
				If Not ChkLayoutNo(CInt(val)) Then
					parent = "Input/Adjustments/LinerMove/No"
					Throw New InvaildDataException()
				End If
			End If
			Liner.No = Utils.ToInt(val)
			Liner.FNo = Utils.ToInt(val)
			' Directionを取得
			item = "Direction"
			parent = "Input/Adjustments/LinerMove/Direction"
			FileXML.hasAttribute(LinerMoveElement, item)
			val = FileXML.getAttribute(LinerMoveElement, item)
			Check.chkRange(val, 0, 360, 0, 999999999)
			Liner.Direction = CDbl(val)
			Liner.FDirection = CDbl(val)
			Adjust.LinearMove = Liner

			' RotationalMoveを取得
			item = "RotationalMove"
			parent = "Input/Adjustments/RotationalMove"
			FileXML.chkItem(AdjustmentsElement, item)
			Dim RotationalMoveElement As XmlElement = FileXML.getNode(AdjustmentsElement, item)

			Dim RotationMove As New GarneLor.RotationalMove
			' Rotationを取得
			item = "Rotation"
			parent = "Input/Adjustments/RotationalMove/Rotation"
			FileXML.hasAttribute(RotationalMoveElement, item)
			val = FileXML.getAttribute(RotationalMoveElement, item)
			Check.chkRotation(val)
			RotationMove.Rotation = Utils.ToInt(val)
			RotationMove.FRotation = Utils.ToInt(val)

			' FNoを取得
			item = "No"
			parent = "Input/Adjustments/RotationalMove/No"
			FileXML.hasAttribute(RotationalMoveElement, item)
			val = FileXML.getAttribute(RotationalMoveElement, item)
			' The same layout-number check applies to the rotational move's pulley.
			Check.chkRange(val, 0, Input.GetLayoutCount(), 2, 999999999)
			If Not CDbl(val) = 0 Then
				If Not ChkLayoutNo(CInt(val)) Then
					parent = "Result/TensionCon/SpringNo"
					Throw New InvaildDataException()
				End If
			End If
			RotationMove.No = Utils.ToInt(val)
			RotationMove.FNo = Utils.ToInt(val)

			' Xを取得
			item = "X"
			parent = "Input/Adjustments/RotationalMove/X"
			FileXML.hasAttribute(RotationalMoveElement, item)
			val = FileXML.getAttribute(RotationalMoveElement, item)
			Check.chkRange(val, -99999.99, 99999.99, 0, 2)
			RotationMove.DX = CDbl(val)
			RotationMove.FDX = CDbl(val)
			' DX and DY keep the file's numbers, while X and Y hold those numbers after
			' config.ToLength.
			RotationMove.X = config.ToLength(val)


			' Yを取得
			item = "Y"
			parent = "Input/Adjustments/RotationalMove/Y"
			FileXML.hasAttribute(RotationalMoveElement, item)
			val = FileXML.getAttribute(RotationalMoveElement, item)
			Check.chkRange(val, -99999.99, 99999.99, 0, 2)
			RotationMove.DY = CDbl(val)
			RotationMove.FDY = CDbl(val)
			RotationMove.Y = config.ToLength(val)

			' Lengthを取得
			item = "Length"
			parent = "Input/Adjustments/RotationalMove/Length"
			FileXML.hasAttribute(RotationalMoveElement, item)
			val = FileXML.getAttribute(RotationalMoveElement, item)
			' The check on Length is called with a different second argument depending on whether
			' the rotational move names a pulley (No not 0).
			If Not RotationMove.No = 0 Then
				Check.chkOverNum(val, 0, 1, 0, 999999999)
			Else
				Check.chkOverNum(val, 0, 0, 0, 999999999)
			End If
			RotationMove.DLength = CDbl(val)
			RotationMove.FDLength = CDbl(val)
			RotationMove.Length = config.ToLength(val)
			Adjust.RotationalMove = RotationMove

			'SpringChkを取得
			item = "SpringChk"
			parent = "Input/Adjustments/SpringChk"
			FileXML.chkItem(AdjustmentsElement, item)
			val = FileXML.getValue(AdjustmentsElement, item)
			Check.chkRange(val, 0, 1, 2, 999999999)

			' The spring data is built on a new object and assigned to Adjust only after every one
			' of its attributes has been read.
			Dim SpringMoveLink As New GarneLor.SpringMove
			SpringMoveLink.SpringChk = CInt(val)


			'SpringInputを取得
			item = "SpringInput"
			parent = "Input/Adjustments/SpringInput"
			FileXML.chkItem(AdjustmentsElement, item)
			Dim SpringInputElement As XmlElement = FileXML.getNode(AdjustmentsElement, item)


			'Pivotを取得
			item = "Pivot"
			parent = "Input/Adjustments/SpringInput/Pivot"
			FileXML.hasAttribute(SpringInputElement, item)
			val = FileXML.getAttribute(SpringInputElement, item)
			' The bound passed here is the RotationalMove length already stored on Adjust, so
			' RotationalMove must be read before SpringInput.
			Check.chkRange(val, 0, Adjust.RotationalMove.DLength, 0, 2)
			SpringMoveLink.DLength = CDbl(val)
			SpringMoveLink.FDLength = CDbl(val)
			SpringMoveLink.Length = config.ToLength(val)

			'Tensionを取得
			item = "Tension"
			parent = "Input/Adjustments/SpringInput/Tension"
			FileXML.hasAttribute(SpringInputElement, item)
			val = FileXML.getAttribute(SpringInputElement, item)
			' DTension keeps the file's number, and Tension holds it after config.ToTension.
			Check.chkOverNum(val, 0, 0, 1, 2)
			SpringMoveLink.DTension = CDbl(val)
			SpringMoveLink.FDTension = CDbl(val)
			SpringMoveLink.Tension = config.ToTension(val)


			'X値の読込み
			item = "X"
			parent = "Input/Adjustments/SpringInput/X"
			FileXML.hasAttribute(SpringInputElement, item)
			val = FileXML.getAttribute(SpringInputElement, item)
			Check.IsNum2(val, 0)
			' The spring X and Y are stored as Single, with no unit conversion.
			SpringMoveLink.Springx = CSng(val)
			SpringMoveLink.FSpringx = CSng(val)

			'Y値の読込み
			item = "Y"
			parent = "Input/Adjustments/SpringInput/Y"
			FileXML.hasAttribute(SpringInputElement, item)
			val = FileXML.getAttribute(SpringInputElement, item)
			Check.IsNum2(val, 0)
			SpringMoveLink.Springy = CSng(val)
			SpringMoveLink.FSpringy = CSng(val)

			' For a two-pulley layout, all spring values are reset to 0, whatever the file holds.
			If Input.GetLayoutCount = 2 Then
				SpringMoveLink.SpringChk = 0
				SpringMoveLink.DLength = 0.0#
				SpringMoveLink.FDLength = 0.0#
				SpringMoveLink.Length = 0.0#
				SpringMoveLink.DTension = 0.0#
				SpringMoveLink.FDTension = 0.0#
				SpringMoveLink.Tension = 0.0#
				SpringMoveLink.Springx = 0.0!
				SpringMoveLink.Springy = 0.0!
				SpringMoveLink.FSpringx = 0.0!
				SpringMoveLink.FSpringy = 0.0!
			End If
			Adjust.SpringMove = SpringMoveLink

		Catch ex As NoItemException
			' Each known error type is raised again with the file name and the path in parent; a
			' FormatException from a conversion is reported as invalid data.
			Throw New NoItemException(FileName, parent)
		Catch ex As ValueNothingException
			Throw New ValueNothingException(FileName, parent)
		Catch ex As InvaildDataException
			Throw New InvaildDataException(FileName, parent)
		Catch ex As FormatException
			Throw New InvaildDataException(FileName, parent)
		Catch ex As AreaDifferentException
			' An area mismatch is raised again with the file's area and standard, so the caller
			' can report both.
			Throw New AreaDifferentException(UIAreaRead, UIStandardRead)
		Catch ex As Exception
			' Any other exception is passed on unchanged.
			Throw

		Finally

		End Try
	End Sub


	''' <summary>
	''' Reads the Result section into a new Recommend and a new Result, checking pulley numbers and
	''' spring numbers against the layouts that InputXMLRead placed in Input.
	''' </summary>
	Private Sub ResultXMLRead(ByVal doc As XmlDocument, ByVal FileName As String)
		Dim val As String = ""
		Dim node As XmlNode = Nothing
		Dim item As String = ""
		Dim parent As String = ""
		Dim specID As Integer


		' These new objects replace the ones InputXMLRead created, so the Result that Read
		' publishes is built only here.
		Recommend = Nothing
		Recommend = New Recommend
		Result = Nothing
		Result = New Result

		Try
			' Rootを取得
			parent = "VBelt"
			FileXML.chkItem(doc, node, parent)

			'Result
			parent = "Result"
			FileXML.chkItem(node, parent)
			Dim resultElement As XmlElement = FileXML.getNode(node, parent)

			'Recommendを取得
			item = "Recommend"
			parent = "Result/Recommend"
			Dim recommendElement As XmlElement = FileXML.getNode(resultElement, item)

			item = "Spec"
			parent = "Result/Recommend/Spec"
			Dim specList As XmlNodeList = FileXML.getNodeList(recommendElement, item)

			For Each specdata As XmlElement In specList
				Dim reco As New BeltRecommend

				item = "SpecID"
				parent = "Result/Recommend/Spec/SpecID"
				FileXML.hasAttribute(specdata, item)
				val = FileXML.getAttribute(specdata, item)
				Check.IsNum2(val, 2)

				MasterCheckSpecID(CInt(val))
				specID = CInt(val)
				reco.SpecID = CInt(val)

				item = "FormID"
				parent = "Result/Recommend/Spec/FormID"
				FileXML.hasAttribute(specdata, item)
				val = FileXML.getAttribute(specdata, item)
				Check.IsNum2(val, 2)

				MasterCheckFormID(specID, CInt(val))

				reco.FormID = CInt(val)

				item = "ReCalc"
				parent = "Result/Recommend/Spec/ReCalc"
				FileXML.hasAttribute(specdata, item)
				val = FileXML.getAttribute(specdata, item)
				Check.IsNum2(val, 2)


				' ReCalc 2 is rejected for SpecID 1, 3, 4 or 5, and for SpecID 2 with FormID 6.
				If CDbl(val) = 2 Then
					If reco.SpecID = 1 OrElse reco.SpecID = 3 OrElse _
						reco.SpecID = 4 OrElse reco.SpecID = 5 OrElse _
						(reco.SpecID = 2 And reco.FormID = 6) Then
						Throw New InvaildDataException()
					End If
				End If

				Check.chkFlag(val)
				' When OutUserType is empty or "1", ReCalc is kept as read; otherwise 2 becomes 1.
				' For example, with OutUserType "2", a stored "2" loads as 1.
				If "".Equals(AppConfig.OutUserType) OrElse "1".Equals(AppConfig.OutUserType) Then
					reco.ReCalc = CInt(val)
				Else
					If CDbl(val) = 2 Then
						reco.ReCalc = 1
					Else
						reco.ReCalc = CInt(val)
					End If
				End If

				' Pulleyを取得
				item = "Pulley"
				parent = "Result/Recommend/Spec/Pulley"
				' Each recommendation's pulleys must name existing layouts, and after sorting by
				' No the highest No must equal Input's layout count.
				Dim pulleyList As XmlNodeList = FileXML.getNodeList(specdata, item)
				Dim pulleyData As New List(Of Layout)
				Dim pulleyReadList As New List(Of Layout)

				For Each pulleydat As XmlElement In pulleyList
					' Pulleyを取得
					Dim layout As New Layout

					' Noを取得
					item = "No"
					parent = "Result/Recommend/Spec/Pulley/No"
					FileXML.hasAttribute(pulleydat, item)
					val = FileXML.getAttribute(pulleydat, item)
					Check.chkRange(val, 1, 20, 2, 999999999)
					' ChkLayoutNo searches the Input that was built by InputXMLRead during this
					' same read.
					If Not ChkLayoutNo(CInt(val)) Then
						parent = "Result/Recommend/Spec/Pulley/No"
						Throw New InvaildDataException()
					End If
					layout.No = Utils.ToInt(val)

					' Xを取得
					item = "X"
					parent = "Result/Recommend/Spec/Pulley/X"
					FileXML.hasAttribute(pulleydat, item)
					val = FileXML.getAttribute(pulleydat, item)
					Check.chkRange(val, -99999.99, 99999.99, 0, 2)
					layout.Xcoord = CDbl(val)

					' Yを取得
					item = "Y"
					parent = "Result/Recommend/Spec/Pulley/Y"
					FileXML.hasAttribute(pulleydat, item)
					val = FileXML.getAttribute(pulleydat, item)
					Check.chkRange(val, -99999.99, 99999.99, 0, 2)
					layout.Ycoord = CDbl(val)

					pulleyData.Add(layout)
				Next

				' Noで昇順
				pulleyReadList = ( _
					From s As Layout In pulleyData Order By s.No).ToList()


				If Not Input.GetLayoutCount = pulleyReadList.Item(pulleyReadList.Count - 1).No Then
					parent = "Result/Recommend/Spec/Pulley/No"
					Throw New InvaildDataException()
				End If

				' The recommendations are added in the order their Spec elements appear in the
				' file.
				reco.LayoutList = pulleyReadList
				Recommend.AddList(reco)

			Next

			' SelectBeltを取得
			item = "SelectBelt"
			parent = "Result/SelectBelt"
			Dim SelectBeltElement As XmlElement = FileXML.getNode(resultElement, item)

			' SpecIDを取得
			item = "SpecID"
			parent = "Result/SelectBelt/SpecID"
			FileXML.hasAttribute(SelectBeltElement, item)
			val = FileXML.getAttribute(SelectBeltElement, item)
			Check.IsNum2(val, 2)
			' The selected SpecID and FormID go through the same master checks and are stored on
			' both Recommend and Result.
			MasterCheckSpecID(CInt(val))
			specID = CInt(val)
			Recommend.SpecID = CInt(val)
			Result.SpecID = CInt(val)

			' FormIDを取得
			item = "FormID"
			parent = "Result/SelectBelt/FormID"
			FileXML.hasAttribute(SelectBeltElement, item)
			val = FileXML.getAttribute(SelectBeltElement, item)
			Check.IsNum2(val, 2)
			MasterCheckFormID(specID, CInt(val))
			Recommend.FormID = CInt(val)
			Result.FormID = CInt(val)

			' NumOfBeltsを取得
			item = "NumOfBelts"
			parent = "Result/NumOfBelts"
			FileXML.chkItem(resultElement, item)
			val = FileXML.getValue(resultElement, item)
			' Number and FNumber receive the same value.
			Check.chkOverNum(val, 0, 1, 1, 999999999)
			Result.Number = CDbl(val)
			Result.FNumber = CDbl(val)
			' Lifeを取得
			item = "Life"
			parent = "Result/Life"
			FileXML.chkItem(resultElement, item)

			' Life is read only when OutUserType is empty or "1" and the spec is not one of those
			' excluded for ReCalc 2. The Life element must still exist in every case, but
			' otherwise Result keeps its default Life.
			If "".Equals(AppConfig.OutUserType) OrElse "1".Equals(AppConfig.OutUserType) Then
				If Not (Result.SpecID = 1 OrElse _
						Result.SpecID = 3 OrElse _
						Result.SpecID = 4 OrElse _
						Result.SpecID = 5 OrElse _
						(Result.SpecID = 2 And Result.FormID = 6)) Then
					val = FileXML.getValue(resultElement, item)
					Check.chkOverNum(val, -1, 1, 1, 999999999)
					Result.Life = CDbl(val)
				End If
			End If

			' TensionConを取得
			item = "TensionCon"
			parent = "Result/TensionCon"
			Dim TensionConElement As XmlElement = FileXML.getNode(resultElement, item)

			' SelectTensionを取得
			item = "SelectTension"
			parent = "Result/TensionCon/SelectTension"
			FileXML.hasAttribute(TensionConElement, item)
			val = FileXML.getAttribute(TensionConElement, item)

			' A two-pulley layout allows tension selections 0 and 1; other layouts also allow 2
			' and 3.
			If Input.GetLayoutCount = 2 Then
				Check.chkRange(val, 0, 1, 2, 999999999)
			Else
				Check.chkRange(val, 0, 3, 2, 999999999)
			End If

			Result.SelectTension = CInt(val)
			Result.FSelectTension = CInt(val)

			' InitialTensionを取得
			item = "InitialTension"
			parent = "Result/TensionCon/InitialTension"
			FileXML.hasAttribute(TensionConElement, item)
			val = FileXML.getAttribute(TensionConElement, item)

			' The check on the initial tension depends on the selection: 0 and 2 use one setting,
			' 1 and 3 another. InitialTension, DInitialTension and FDInitialTension all receive
			' the file's value.
			Select Case Result.SelectTension
				Case 0
					Check.chkOverNum(val, 0, 0, 1, 1)
				Case 1
					Check.chkOverNum(val, 0, 1, 1, 1)
				Case 2
					Check.chkOverNum(val, 0, 0, 1, 1)
				Case 3
					Check.chkOverNum(val, 0, 1, 1, 1)
			End Select
			Result.InitialTension = CDbl(val)
			Result.DInitialTension = CDbl(val)
			Result.FDInitialTension = CDbl(val)

			' SpringNoを取得
			item = "SpringNo"
			parent = "Result/TensionCon/SpringNo"
			FileXML.hasAttribute(TensionConElement, item)
			val = FileXML.getAttribute(TensionConElement, item)

			' Selections 0 and 1 check the spring number with one setting, and 2 and 3 with
			' another; a nonzero spring number must also be an existing layout number.
			Select Case Result.SelectTension
				Case 0
					Check.chkOverNum(val, 0, 0, 2, 999999999)
				Case 1
					Check.chkOverNum(val, 0, 0, 2, 999999999)
				Case 2
					Check.chkOverNum(val, 0, 1, 2, 999999999)
				Case 3
					Check.chkOverNum(val, 0, 1, 2, 999999999)
			End Select

			If Not CDbl(val) = 0 Then
				If Not ChkLayoutNo(CInt(val)) Then
					parent = "Result/TensionCon/SpringNo"
					Throw New InvaildDataException()
				End If
			End If

			' For a two-pulley layout, the spring number is checked once more with 0 as both
			' bounds.
			If Input.GetLayoutCount = 2 Then
				Check.chkRange(val, 0, 0, 2, 999999999)
			End If
			Result.SpringNo = Utils.ToInt(val)
			Result.FSpringNo = Utils.ToInt(val)


			' PreparePrint is created again here, so the print header comes only from this
			' section.
			PreparePrint = Nothing
			PreparePrint = New GarneLor.PreparePrint

			' PreparePrintを取得
			item = "Print"
			parent = "Result/Print"
			Dim PreparePrintElement As XmlElement = FileXML.getNode(resultElement, item)

			' Customerを取得
			item = "Customer"
			parent = "Result/Print/Customer"
			FileXML.chkItem(PreparePrintElement, item)
			' The text is read with getValueNoCheck and then limited by byte size: 60 for Customer
			' and Title, 30 for DocNumber.
			val = FileXML.getValueNoCheck(PreparePrintElement, item)
			Check.chkByteSize(val, 60, 1, 0)
			PreparePrint.Customer = val

			' Titleを取得
			item = "Title"
			parent = "Result/Print/Title"
			FileXML.chkItem(PreparePrintElement, item)
			val = FileXML.getValueNoCheck(PreparePrintElement, item)
			Check.chkByteSize(val, 60, 1, 0)
			PreparePrint.Title = val

			' DocNumberを取得
			item = "DocNumber"
			parent = "Result/Print/DocNumber"
			FileXML.chkItem(PreparePrintElement, item)
			val = FileXML.getValueNoCheck(PreparePrintElement, item)
			Check.chkByteSize(val, 30, 1, 0)
			PreparePrint.DocNumber = val


		Catch ex As NoItemException
			Throw New NoItemException(FileName, parent)
		Catch ex As ValueNothingException
			Throw New ValueNothingException(FileName, parent)
		Catch ex As InvaildDataException
			Throw New InvaildDataException(FileName, parent)
		Catch ex As DataDuplicateException
			' This Catch also maps DataDuplicateException. FormatException is not mapped by name
			' here, so a conversion failure in this section leaves through the final Catch
			' unchanged.
			Throw New DataDuplicateException(FileName, parent)
		Catch ex As Exception
			Throw
		Finally

		End Try
	End Sub

	''' <summary>
	'''レイアウト番号のチェック
	''' </summary>
	Private Function ChkLayoutNo(ByVal val As Integer) As Boolean
		' Returns True when any layout in the Input being read has this number; it is only
		' meaningful after InputXMLRead has added the layouts.
		For Each idx As Layout In Input.GetLayoutList()
			If (val = idx.No) Then
				Return True
			End If
		Next idx
		Return False
	End Function

	''' <summary>
	'''マスター内のSpecチェック
	''' </summary>
	Private Sub MasterCheckSpecID(ByVal SpecID As Integer)
		'0ならスルー
		If SpecID = 0 Then
			' A SpecID of 0 is accepted without looking it up in the master data.
			Exit Sub
		End If
		Dim getSpecDic As Dictionary(Of Integer, Spec)
		'Specがマスター内に存在するか

		getSpecDic = Main.VBelt.GetSpecs
		' Any other SpecID must be a key in Main.VBelt.GetSpecs, or InvaildDataException is raised
		' for the caller to attach a path to.
		If Not getSpecDic.ContainsKey(SpecID) Then
			Throw New InvaildDataException
		End If

	End Sub

	''' <summary>
	'''マスター内のFormチェック
	''' </summary>
	Private Sub MasterCheckFormID(ByVal SpecID As Integer, ByVal FormID As Integer)
		' A FormID of 0 is accepted with no lookup; any other value must be a key among the forms
		' that Main.VBelt.GetForms returns for the spec.
		Dim getFormDic As Dictionary(Of Integer, Form)
		'0ならスルー
		If FormID = 0 Then
			Exit Sub
		End If
		'Formがマスター内に存在するか
		Try
			getFormDic = Main.VBelt.GetForms(SpecID)
			' As a side effect, Input.SelFormID is set to the smallest form key of the spec, even
			' when the FormID check then fails. The value that remains comes from the last call
			' with a nonzero FormID, which in a full read is SelectBelt's.
			Input.SelFormID = getFormDic.Keys.Min
			If Not getFormDic.ContainsKey(FormID) Then
				Throw New InvaildDataException()
			End If
		Catch ex As Exception
			' Every failure, including a spec with no forms that makes Keys.Min throw, is reported
			' as InvaildDataException.
			Throw New InvaildDataException()
		End Try

	End Sub
End Class
