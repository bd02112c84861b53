<%@ Page Language="VB" AutoEventWireup="false" Inherits="Dialysis_DialysisRequest"
    CodeFile="~/Dialysis/DialysisRequest.aspx.vb" %>

<!DOCTYPE html>
<html lang="en">
<head id="Head1">
    <meta name="viewport" content="width=device-width, initial-scale=1.0">
    <%: Request("Module")%>
    <title>Dialysis Request</title>
    <meta http-equiv="X-UA-Compatible" content="IE=edge" />
   
    <link href="../../Sysatro.CSS/jquery.autocomplete.css" rel="stylesheet" type="text/css" />
    <link href="../Dialysis/Styles/DialysisRequest.css" rel="stylesheet" type="text/css" />
    <link href="../../Sysatro.CSS/Style.css" rel="stylesheet" type="text/css" />

    <link href="../Scripts/jquery-ui/jquery-ui.min.css" rel="stylesheet" type="text/css" />

    <script src="../Scripts/jquery.min.js" type="text/javascript"></script>
    <script src="../Scripts/jquery-ui/jquery-ui.min.js" type="text/javascript"></script>
    <script src="../BlockNavigation/jquery.blockUI.js" type="text/javascript"></script>
    <script src="../BlockNavigation/jquery.mousewheel.min.js" type="text/javascript"></script>
    <script src="../Scripts/bsneClinical.js" type="text/javascript"></script>
    <script src="../../Sysatro.Script/jquery.autocomplete.js" type="text/javascript"></script>
    <script src="Scripts/DialysisRequest.js" type="text/javascript"></script>

    <script type="text/javascript">

        var dttoday = new Date();
        $(document).ready(function () {

            $('.chkclass').each(function () {
                if (this.checked == true) {
                    $('[data-for="' + $(this).attr('id') + '"]').attr('disabled', false);
                }
            });

            $('.chkclass').click(function () {
                checkClick = this.checked;
                if (this.checked == true) {
                    $('[data-for="' + $(this).attr('id') + '"]').attr('disabled', false);

                } else {
                    $('[data-for="' + $(this).attr('id') + '"]').val('');
                    $('[data-for="' + $(this).attr('id') + '"]').attr('disabled', true);
                }
            })
        });
        function InitialiseDate() {
            $(function () {

                $("#txt_StartDate").datepicker('destroy').datepicker({ dateFormat: 'dd/mm/yy', changeMonth: true, changeYear: true,
                    defaultDate: dttoday,
                    onSelect: function (dateText, inst) {
                        var ChageDate = $('#txt_StartDate').val();

                    }
                });
                if ($("#txt_StartDate").val() == "") {
                    $("#txt_StartDate").datepicker('setDate', dttoday);
                }

                $(".dateclass").datepicker('destroy').datepicker({ dateFormat: 'dd/mm/yy', changeMonth: true, changeYear: true,
                    beforeShow: function (input) {
                        $(".ui-datepicker").css('font-size', 12)
                    }
                });

            });
        }
        function ClientTimeInitialise() {
            var d = new Date();
            var strHrs = ('0' + d.getHours());
            var strMins = ('0' + d.getMinutes());
            strHrs = strHrs.substr(strHrs.length - 2, 2);
            strMins = strMins.substr(strMins.length - 2, 2);
            $('#txt_StartTime').val(strHrs + ':' + strMins);
        }
        function Refreshing() {
        }
        function UnLoad(Obj) {
        }

    </script>

    <style>
        .chkChoice label
        {
            color: Black;
            margin-left: 3px;
            font-weight: normal;
        }
        
        .clstext
        {
            padding-left: 2px;
        }
        
        #txthcvDate, #txtHbsAgDate
        {
            width: 200px;
        }
        .chkclass {
    padding: 0;
    height: auto;
    width: auto;
}
    </style>
</head>
<body onunload="return  UnLoad('Page');" class="BodyStyle">
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="updateProgress1" runat="server">
        <ProgressTemplate>
            <div class="divLoadStatus" style="top: 40px">
                Working...Please Wait...
            </div>
        </ProgressTemplate>
    </asp:UpdateProgress>
    <asp:UpdatePanel ID="updatepanel1" runat="server">
        <ContentTemplate>
            <div style="" class="pcount LGBorder LGShadow">
                <label id="lblPresc" runat="server" class="pcount" style="padding: 0px; right: 50px;
                    text-align: center; cursor: pointer; position: absolute; font-size: 14px; top: 40px;
                    z-index: 100; border: 1px solid rgb(121, 79, 79); color: white; width: 177px;
                    height: 20px;">
                    &nbsp; &nbsp;
                </label>
                
                <div id="PrescDateDiv" runat="server" class="LGShadow LGBorder"  style="display: none">
                <div class="headerbg Medi_Rounded" >
    <div class="tabHd ">
        <a style="cursor: move;">DOCTOR ORDERS: 
        <label id="lblDate">
        </label>
        </a>
        <div style="cursor: pointer; float: right; top: -5px; right: 5px; position: relative;
                                font-weight:bold ; color:#FFFFFF" >
            <a onclick="CloseDocOrderDiv();">             X
            </a>            
        </div>
    </div>
    <a class="aCollapse" onclick="ExpandCollapseDocoder(this);"></a>
</div>
                    <div id="chklstnew" class="chklstnew">
                    </div>
                </div>
            </div>
        </ContentTemplate>
        
    </asp:UpdatePanel>
            <div class="divMainContent">
                <div>
                </div>
                <div style="height: 85%">
    <asp:UpdatePanel ID="updatepanel2" runat="server">
        <ContentTemplate>
                <div id="PatientInfo" runat="server" style="">
                    <div id="divPantientInfoTop" style="position: relative; z-index: 30; font-size: 14px;
                        display: block; left: 33%;">
                        <label id="lblid" runat="server" class="BlueRoundBox">
                        </label>
                        &nbsp;
                        <label id="lblname" runat="server" class="RedRoundBox">
                        </label>
                        &nbsp;
                        <label id="lblAge" runat="server">
                        </label>
                        &nbsp;
                        <label id="lbladd" runat="server">
                        </label>
                    </div>
                </div>
                    <div id="AppSearch" runat="server" style="display: block; height: 92%; box-sizing: border-box;
                                    width: 100%">
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Start Date</div>
                            <span>:</span>
                            <input type="text" autocomplete="off" readonly id="txt_StartDate" runat="server" onclick="InitialiseDate();"
                                class="Mandatory" style="width: 150px" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Frequency</div>
                            <span>:</span>
                            <input type="text" autocomplete="off" style="width: 150px" id="txt_frequency" runat="server"
                                class="Mandatory clstext" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Dry Weight</div>
                            <span>:</span>
                            <input id="txt_dryweight" runat="server" autocomplete="off" type="text"
                                class="Mandatory" style="width: 120px; text-align: right" maxlength="6" />  Kg
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Dialysis Type</div>
                            <span>:</span>
                            <input autocomplete="off" style="width: 150px" id="txt_dialysisType" runat="server"
                                type="text" class="Mandatory clstext" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Dialysate Type</div>
                            <span>:</span>
                            <input autocomplete="off" style="width: 150px" id="txt_dialysateType" runat="server"
                                type="text" class="Mandatory clstext" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                <span class="Mandatory">Duration </span>
                            </div>
                            <span>:</span>
                            <input autocomplete="off" id="txt_duration" runat="server" type="text"
                                style="width: 120px;
                                                                    text-align: right" maxlength="3" />  Hrs
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Heparin(Yes/No)</div>
                            <span>:</span>
                            <input type="checkbox" id="chkHeparinYes" runat="server" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Anticoagulant</div>
                            <span>:</span>
                            <input autocomplete="off" id="txt_AntiCoag" runat="server" type="text"
                                class="clstext" style="width: 60%;" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Anti Coagulant Type</div>
                            <span>:</span>
                            <input autocomplete="off" id="txt_AntiCoagType" runat="server" type="text"
                                style="width: 60%;" class="clstext" disabled />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Dosage</div>
                            <span>:</span>
                            <input autocomplete="off" onkeypress="return numDotOnly(event);" id="txt_Dosage" runat="server"
                                type="text" style="width: 120px;" maxlength="5" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Infusion</div>
                            <span>:</span>
                            <input autocomplete="off" id="txt_Infusion" runat="server" onkeypress="return numDotOnly(event);"
                                type="text" style="width: 120px;" maxlength="4" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Blood Flow Rate</div>
                            <span>:</span>
                            <input autocomplete="off" onkeypress="return numDotOnly(event);" id="txt_bloodflowrate" runat="server"
                                type="text" style="width: 120px;" maxlength="4" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Dialysate Flow Rate</div>
                            <span>:</span>
                            <input autocomplete="off" onkeypress="return numDotOnly(event);" id="txt_dialysateflowrate" runat="server"
                                type="text" style="width: 120px;" maxlength="4" />
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Medical History</div>
                            <!-- HBV -->
                            <input type="checkbox" id="chkHBV" runat="server" class="chkclass" />
                            <label for="chkHBV">
                                HBV
                            </label>
                            <input type="text" autocomplete="off" id="txtHbsAgDate" runat="server"
                                style="width: 150px;" class="dateclass" disabled data-for="chkHBV" />.
                            <!-- HCV -->
                            <input type="checkbox" id="chkHCV" runat="server" class="chkclass" />
                            <label for="chkHCV">
                                HCV
                            </label>
                            <input type="text" autocomplete="off" id="txthcvDate" runat="server"
                                style="width: 150px;" class="dateclass" disabled data-for="chkHCV" />.
                            <!-- HIV -->
                            <input type="checkbox" id="chkHIV" runat="server" class="chkclass" />
                            <label for="chkHIV">
                                HIV</label>
                            <input type="text" autocomplete="off" id="txtHivDate" runat="server"
                                style="width: 150px;" class="dateclass" disabled data-for="chkHIV" />.
                            <!-- HBsAb -->
                            <input type="checkbox" id="chkHBsAb" runat="server" class="chkclass" />
                            <label for="chkHBsAb">
                                HBsAb</label>
                            <input type="text" autocomplete="off" id="txtHbsAbDate" runat="server"
                                style="width: 150px;" class="dateclass" disabled data-for="chkHBsAb" />.
                        </div>
                        <div class="LCSRow">
                            <div class="LCSBig">
                                Patient Status</div>
                            <span>:</span>
                            <asp:DropDownList ID="ddlPatStatus" runat="server" Style="width: 158px;">
                                <asp:ListItem Value="N" Text="Normal" />
                                <asp:ListItem Value="C" Text="Chronic" />
                                <asp:ListItem Value="A" Text="Acute" />
                            </asp:DropDownList>
                        </div>
                        <div class="LCSRow">
                            <div class="LCSSingleSpan">
                                <textarea class="multy" name="Remark" style="width: 100%; box-sizing: border-box;
                                                                    resize: none; font-size: 14px;" id="txtRemarks" runat="server" placeholder="Remarks" maxlength="2500"></textarea>
                            </div>
                        </div>
                        <div class="LCSRow">
                            <div style="position: relative; float: left; width: 15%; font-weight: bold; padding-top: 1px;">
                                Commorbidities</div>
                            <div style="position: relative; float: left; width: 30%;">
                                <asp:CheckBoxList ID="chkcommorbidities" runat="server"
                                    RepeatDirection="Vertical" CssClass="chkChoice" Style="width: 120px;">
                                </asp:CheckBoxList>
                            </div>
                        </div>
                        <input type="hidden" id="hidDialysateType" runat="server" value="" />
                                                    <input type="hidden" id="hidDialysisType" runat="server" value="" />
                                                    <input type="hidden" id="hidAnticoagulant" runat="server" value="" />
                                                    <input type="hidden" id="hidAntiCoagType" runat="server" value="" />
                                                    <input type="hidden" id="hidDialFrequency" runat="server" value="" />
                                                    <input type="hidden" id="hidDPSlno" runat="server" value="" />
                    </div>
                <div>
                    <div style="text-align: center">
                        <button id="btnPrev" runat="server" class="NewButton" style="font-weight: normal">
                            Go to Previous [Alt+Z]</button>
                        <button id="btnSkip" runat="server" class="NewButton" style="font-weight: normal">
                            Skip to Next [Alt+X]</button>
                        <asp:Button ID="btnNew" Style="font-weight: normal; width: 133px" name="btnNew" Text="New Request [Alt+N]"
                            runat="server" CssClass="NewButton" />
                        <input type="button" id="btSave" runat="server" autofocus name="btSave" value="Save [Alt+S]"
                            class="NewButton" style="margin-right: 30px; width: 120px" />
                        <input type="button" id="btnLoad" runat="server" autofocus name="btnLoad"
                            class="NewButton" style="display: none;"/>
                    </div>
                    
                        <input type="hidden" id="hdndpSlno" runat="server" value="" />
                        <input type="hidden" id="hdnopnkey" runat="server" value="" />
                        <input type="hidden" id="hidVscslno" runat="server" value="" />
                        <input type="hidden" id="hidDocode" runat="server" value="" />
                        <input id="hidPhysioCode" runat="server" type="hidden" value="" />
                        <input id="hidRequestOPIP" runat="server" type="hidden" value="" />
                </div>
                <div id="divSaveMessage" style="">
                    Data Saved.
                </div>
                <div id="divErrorMessage" style="">
                </div>
            </ContentTemplate>
        <Triggers>
            <asp:AsyncPostBackTrigger ControlID="btnLoad" EventName="ServerClick"/>
        </Triggers>
    </asp:UpdatePanel>
                </div>
    </div>
    </form>
</body>
</html>
