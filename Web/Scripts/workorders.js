// Work orders: the pickers of RaiseWorkOrder.aspx, WOTaxEdit.aspx and workorderbrowse.aspx, filled from the pages' own
// WebMethods (projects, contractors, labour categories and labours from accountslinkages.aspx's, a project's labours
// from WorkCompletionBrowse.aspx's), each choice copied into the hidden field the page's code reads; the lists inside an
// UpdatePanel are filled again after each partial postback. Also RaiseWorkOrder's check of a typed quantity against the
// task's earlier orders, and workorderbrowse's Excel, Print and remark headings.

// ---- RaiseWorkOrder.aspx
function RWOInit() {
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', function (list, row) {
        SetField('hdLibNo', row ? row.Lib_No : 0);
        SetField('hdLabourCategory', 0); SetField('hdLabourList', 0); SetField('hdTDS', 0); SetField('hdWCTTDS', 0);
        RWOProjectLists();
    });
    ListFrom('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlContract', 'Name', 'Id', 'hdContractor', function () {
        SetField('hdState', 0); SetField('hdTaxScheme', 0);
        RWOContractorLists();
    });
    ListFrom('RaiseWorkOrder.aspx/GetWOType', {}, 'ddlWoType', 'WOType_Name', 'WOType_Id', 'hdWOTYpe', RWOWorkOrders);
    var fresh = Field('chkNewWorkOrder');
    if (fresh && fresh.checked) SetField('hdNewWoorder', -1);
    RWOProjectLists();
    RWOContractorLists();
}
function RWOProjectLists() {
    var proj = +FieldValue('hdProjNo'), lib = +FieldValue('hdLibNo');
    ListFrom('accountslinkages.aspx/GetLabourCategoryListFromLib', { Libid: lib }, 'ddlLabourCategory', 'Category_Name', 'Category_Code', 'hdLabourCategory', function () {
        SetField('hdLabourList', 0);
        RWOLabours();
    });
    RWOLabours();
    ListFrom('RaiseWorkOrder.aspx/GetTDSAccountList', { projNo: proj }, 'ddlDeductTDS', 'account_name', 'account_no', 'hdTDS');
    ListFrom('RaiseWorkOrder.aspx/GetWCTTDSAccountList', { projNo: proj }, 'ddlWCTTDSAccount', 'account_name', 'account_no', 'hdWCTTDS');
    RWOWorkOrders();
}
function RWOLabours() {
    ListFrom('accountslinkages.aspx/GetLabourListFromLibCat', { Libid: +FieldValue('hdLibNo'), catID: +FieldValue('hdLabourCategory'), LabourName: '' }, 'ddlLabour', 'Name', 'Id', 'hdLabourList');
}
function RWOContractorLists() {
    var cont = +FieldValue('hdContractor');
    ListFrom('RaiseWorkOrder.aspx/GetState', { contractorid: cont }, 'ddlstateContractorwise', 'State_Name', 'State_Id', 'hdState');
    ListFrom('RaiseWorkOrder.aspx/GetTaxContractorWise', { contractorid: cont }, 'ddlServiceTaxScheme', 'ServiceTax_Scheme', 'ServiceTax_Scheme_ID', 'hdTaxScheme');
    RWOWorkOrders();
}
// The contractor's orders of the project (of the type) to revise: the one picked goes to hdNewWoorder (-1: a new order),
// and its header (GetWOListDetails) into the page's fields for it.
function RWOWorkOrders() {
    PageCall('RaiseWorkOrder.aspx/GetWOList', { PRojNo: +FieldValue('hdProjNo'), contractorid: +FieldValue('hdContractor'), WoType: +FieldValue('hdWOTYpe') }, function (d) {
        var list = FillList('ddlWO', d && d.Data ? d.Data : [], 'WO_SrNo', 'WO_No');
        if (!list) return;
        if (+FieldValue('hdNewWoorder') > 0) list.value = FieldValue('hdNewWoorder');
        list.onchange = function () {
            SetField('hdNewWoorder', +list.value > 0 ? list.value : -1);
            if (+list.value > 0) RWOShowOrder(+list.value);
        };
    });
}
function RWOShowOrder(wo) {
    PageCall('RaiseWorkOrder.aspx/GetWOListDetails', { Wo: wo }, function (d) {
        var h = d && d.Data && d.Data[0];
        if (!h) return;
        Field('lblWoNo').textContent = h.WO_SrNo;
        SetField('txtWoDate', h.Wo_Date); SetField('txtValidTill', h.ValidTill_Date); SetField('txtWorkOrderTitle', h.WO_Title);
        SetField('txtWCTTDSOnPer', h.WCT_On_Per);
        [['ddlWoType', 'hdWOTYpe', h.wotype_id], ['ddlstateContractorwise', 'hdState', h.State_Id], ['ddlServiceTaxScheme', 'hdTaxScheme', h.ServiceTax_Scheme_ID],
            ['ddlDeductTDS', 'hdTDS', h.TDS_Account], ['ddlWCTTDSAccount', 'hdWCTTDS', h.WCT_AC_No]].forEach(function (f) {
            var value = f[2] == null ? 0 : f[2];
            SetField(f[0], value); SetField(f[1], value);
        });
    });
}
// A typed quantity that, with the task's earlier orders, passes its estimate is refused (CheckPreviousWO).
document.addEventListener('change', function (e) {
    var box = e.target;
    if (!box.id || box.id.indexOf('gvWorkOrder') < 0 || box.id.indexOf('txtWOQty') < 0) return;
    var est = box.closest('tr').querySelector('[id*="lblEstQty"]');
    PageCall('RaiseWorkOrder.aspx/CheckPreviousWO', { Task_No: +box.getAttribute('data-task'), Labour_No: +box.getAttribute('data-labour'),
        Est_Qty: parseFloat(est ? est.textContent : '') || 0, txt_WOQty: parseFloat(box.value) || 0, Project_Id: +FieldValue('hdProjNo') }, function (d) {
        if (d) { MsgBox('error', d); box.value = ''; }
    });
});

// ---- WOTaxEdit.aspx
function WOTaxEditInit() {
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', function (list, row) {
        SetField('hdLibNo', row ? row.Lib_No : 0); SetField('hdWONo', 0);
        WOTaxEditOrders();
    });
    ListFrom('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlContract', 'Name', 'Id', 'hdContractor', function () {
        SetField('hdWONo', 0);
        WOTaxEditOrders();
    });
    WOTaxEditOrders();
}
function WOTaxEditOrders() {
    ListFrom('workorderbrowse.aspx/GetWorkOrderListFromWODetailUC', { ProjNo: +FieldValue('hdProjNo'), Cont: +FieldValue('hdContractor'), labour: 0 }, 'ddlWONo', 'Name', 'Id', 'hdWONo');
}

// ---- workorderbrowse.aspx
function WOBrowseInit() {
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjID', function (list, row) {
        SetField('hdLibNo', row ? row.Lib_No : 0); SetField('hdProjName', row ? row.Name : '');
        SetField('hdLabourList', 0); SetField('hdWoNo', 0); SetField('hdWORevision', 0);
        WOBrowseLabours();
        WOBrowseOrders();
    });
    ListFrom('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlContract', 'Name', 'Id', 'hdContractor', WOBrowseOrderChanged);
    ListFrom('workorderbrowse.aspx/GETWOType', {}, 'ddlWOType', 'WOType_Name', 'WOType_Id', 'hdWOType');
    // Status 0 is "Approved": "--Select--" (every status) is -999 here.
    PageCall('workorderbrowse.aspx/GETWOStatus', {}, function (d) {
        var list = FillList('ddlStatus', d && d.Data ? d.Data : [], 'Status', 'Status_id', 'hdWOStatus');
        if (!list) return;
        list.options[0].value = '-999';
        list.value = FieldValue('hdWOStatus');
    });
    WOBrowseLabours();
    WOBrowseOrders();
    WOBrowseRemarkHeadings();
}
function WOBrowseLabours() {
    ListFrom('WorkCompletionBrowse.aspx/GETLabour', { ProjNo: +FieldValue('hdProjID'), Libno: +FieldValue('hdLibNo') }, 'ddlLabour', 'Name', 'Id', 'hdLabourList', WOBrowseOrderChanged);
}
function WOBrowseOrderChanged() {
    SetField('hdWoNo', 0); SetField('hdWORevision', 0);
    WOBrowseOrders();
}
function WOBrowseOrders() {
    ListFrom('workorderbrowse.aspx/GetWorkOrderListFromWODetailUC', { ProjNo: +FieldValue('hdProjID'), Cont: +FieldValue('hdContractor'), labour: +FieldValue('hdLabourList') }, 'ddlWONo', 'Name', 'Id', 'hdWoNo', function () {
        SetField('hdWORevision', 0);
        WOBrowseRevisions();
    });
    WOBrowseRevisions();
}
function WOBrowseRevisions() {
    ListFrom('workorderbrowse.aspx/GetWORevisionNumber', { ProjNo: +FieldValue('hdProjID'), WONO: +FieldValue('hdWoNo') }, 'ddlWORevNo', 'Revision', 'Revision', 'hdWORevision');
}
// The filter as ExcelSummary and the WOBrowse report take it (the boxes hold dd/mm/yyyy; the export takes yyyy-mm-dd).
function WOBrowseIso(text) {
    var p = text.split('/');
    return p.length == 3 ? p[2] + '-' + p[1] + '-' + p[0] : text;
}
function WOBrowseExcel() {
    PageCall('workorderbrowse.aspx/ExcelSummary', { PrintSelectedItemWise: FieldValue('ddlPrintSelectedItemWise'), ProjId: FieldValue('hdProjID'), TreeID: FieldValue('hdWBSTreeid'),
        ContNo: FieldValue('hdContractor'), LabourNo: FieldValue('hdLabourList'), WONo: FieldValue('hdWoNo'), RevisionID: FieldValue('hdWORevision'),
        dtFromDate: WOBrowseIso(FieldValue('txtFromDate')), dtToDate: WOBrowseIso(FieldValue('txtToDate')), Status: FieldValue('hdWOStatus') }, ExportExcelCodeBehind);
}
function WOBrowsePrint() {
    var query = { PrintSelectedItemWise: FieldValue('ddlPrintSelectedItemWise'), ProjId: FieldValue('hdProjID'), TreeID: FieldValue('hdWBSTreeid'), ContNo: FieldValue('hdContractor'),
        LabourNo: FieldValue('hdLabourList'), WONo: FieldValue('hdWoNo'), RevisionID: FieldValue('hdWORevision'), Status: FieldValue('hdWOStatus'),
        dtFromDate: FieldValue('txtFromDate'), dtToDate: FieldValue('txtToDate') };
    var url = 'ViewWOBudgetReport.aspx?FileName=WOBrowse';
    for (var k in query) url += '&' + k + '=' + encodeURIComponent(query[k]);
    PrintReport(url);
}
// Remarks: the headings (GetRemarkMaster's lines without a parent) in ddlHeaderName; one picked shows only its lines.
function WOBrowseRemarkHeadings() {
    if (!Field('ddlHeaderName')) return;
    PageCall('workorderbrowse.aspx/GetRemarkMaster', {}, function (rows) {
        var list = FillList('ddlHeaderName', (rows || []).filter(function (r) { return r.Parent_Id == 0; }), 'Header_Name', 'Header_ID');
        list.onchange = function () {
            var heading = list.selectedIndex > 0 ? list.options[list.selectedIndex].text : '', current = '';
            document.querySelectorAll('[id$="gvRemark"] tr').forEach(function (tr) {
                var parent = tr.querySelector('[id*="hdparentid"]'), name = tr.querySelector('[id*="lblHeadername"]');
                if (!parent) return;
                if (parent.value == '0') current = name.textContent;
                tr.style.display = !heading || current == heading ? '' : 'none';
            });
        };
    });
}
document.addEventListener('click', function (e) {
    var id = e.target.id || '';
    if (!Field('hdWOStatus')) return;
    if (/btnExcel$/.test(id)) { e.preventDefault(); WOBrowseExcel(); }
    if (/imgbtnPrint$/.test(id)) { e.preventDefault(); WOBrowsePrint(); }
});

// Each page's lists on load and again after each partial postback of its UpdatePanel.
function WOInit() {
    if (Field('hdNewWoorder')) RWOInit();
    else if (Field('hdNewTaxScheme')) WOTaxEditInit();
    else if (Field('hdWOStatus')) WOBrowseInit();
}
window.addEventListener('load', function () {
    WOInit();
    if (window.Sys && Sys.WebForms) Sys.WebForms.PageRequestManager.getInstance().add_endRequest(WOInit);
});
