// Work completion and advances (WorkCompletionBrowse.aspx, AdvanceAndDebit.aspx, advanceanddebitentry.aspx): the filter
// pickers filled from the site's WebMethods, each choice copied into the hidden field the page's code reads; Reset; the
// browse print of AdvanceAndDebit.

function WCNumber(idEnd) { var field = Field(idEnd); return field ? parseInt(field.value, 10) || 0 : 0; }

// The organisation's projects and contractors as the pages' search pop-up lists them (project, contractor, executed by):
// accountslinkages.aspx answers the same lists.
function WCProjects(done) { PageCall('accountslinkages.aspx/GetProjectList', {}, function (r) { done(r.Data || []); }); }
function WCContractors(done) { PageCall('accountslinkages.aspx/GetContractorListGUIDWISE', {}, function (r) { done(r.Data || []); }); }

// FillList, then whenChanged after the choice is copied.
function WCFill(idEnd, rows, text, value, hiddenIdEnd, whenChanged) {
    var list = FillList(idEnd, rows, text, value, hiddenIdEnd);
    if (list && whenChanged) list.onchange = whenChanged;
    return list;
}

// Reset: the page as first opened.
function WCReset() {
    window.location.href = window.location.pathname;
    return false;
}

// WorkCompletionBrowse.aspx: project (hdProjNo, its library hdLibNo), contractor (hdContractorId), labour (hdLabourNo, GETLabour),
// work order (hdWONo, GETWONO; hdnSearchList "27|WO" keeps it in the page's ViewState for import and payment-schedule
// update), revision (hdWORevision), executed by (hdExeBy). A changed choice clears the choices that depend on it.
function WCBrowseLabour() {
    PageCall('WorkCompletionBrowse.aspx/GETLabour', { ProjNo: WCNumber('hdProjNo'), Libno: WCNumber('hdLibNo') }, function (r) {
        WCFill('ddlLabour', r.Data || [], 'Name', 'Id', 'hdLabourNo', function () { WCBrowseChanged('hdLabourNo'); });
    });
}
function WCBrowseWorkOrders() {
    PageCall('WorkCompletionBrowse.aspx/GETWONO', { ProjNo: WCNumber('hdProjNo'), ContNo: WCNumber('hdContractorId'), labourNo: WCNumber('hdLabourNo') }, function (r) {
        WCFill('ddlWONo', r.Data || [], 'Name', 'Id', 'hdWONo', function () { WCBrowseChanged('hdWONo'); });
    });
}
function WCBrowseRevisions() {
    PageCall('workorderbrowse.aspx/GetWORevisionNumber', { ProjNo: WCNumber('hdProjNo'), WONO: WCNumber('hdWONo') }, function (r) {
        FillList('ddlWORevNo', r.Data || [], 'Revision', 'Revision', 'hdWORevision');
    });
}
// The lists below the changed one (project > labour > work order > revision; contractor > work order) start again.
function WCBrowseChanged(idEnd) {
    if (idEnd == 'hdProjNo') { SetField('hdLabourNo', 0); WCBrowseLabour(); }
    if (idEnd != 'hdWONo') SetField('hdWONo', 0);
    SetField('hdnSearchList', '27|' + WCNumber('hdWONo'));
    SetField('hdWORevision', 0);
    if (idEnd != 'hdWONo') WCBrowseWorkOrders();
    WCBrowseRevisions();
}
function WCBrowseLists() {
    WCProjects(function (rows) {
        WCFill('ddlProject', rows, 'Name', 'Id', 'hdProjNo', function () {
            var list = this, row = rows.filter(function (p) { return String(p.Id) == list.value; })[0];
            SetField('hdLibNo', row ? row.Lib_No : 0);
            WCBrowseChanged('hdProjNo');
        });
    });
    WCContractors(function (rows) {
        WCFill('ddlContract', rows, 'Name', 'Id', 'hdContractorId', function () { WCBrowseChanged('hdContractorId'); });
        FillList('ddlExecutedBy', rows, 'Name', 'Id', 'hdExeBy');
    });
    WCBrowseLabour();
    WCBrowseWorkOrders();
    WCBrowseRevisions();
}

// AdvanceAndDebit.aspx, advanceanddebitentry.aspx: project (hdProjNo), contractor (hdContractor), the approved work orders of
// both (hdWONo, RABillGeneration.aspx's GETWONO), and on the entry page the executing contractor (hdExecby). The pickers sit
// in an UpdatePanel, so they are filled again after each partial postback.
function AdvWorkOrders() {
    PageCall('RABillGeneration.aspx/GETWONO', { ProjNo: WCNumber('hdProjNo'), Cont: WCNumber('hdContractor') }, function (r) {
        FillList('ddlWONo', r.Data || [], 'Name', 'Id', 'hdWONo');
    });
}
function AdvLists() {
    var changed = function () { SetField('hdWONo', 0); AdvWorkOrders(); };
    WCProjects(function (rows) { WCFill('ddlProject', rows, 'Name', 'Id', 'hdProjNo', changed); });
    WCContractors(function (rows) {
        WCFill('ddlContract', rows, 'Name', 'Id', 'hdContractor', changed);
        FillList('ddlExecutedBy', rows, 'Name', 'Id', 'hdExecby');
    });
    AdvWorkOrders();
}

// AdvanceAndDebit.aspx Print: the vouchers of the filter (the viewer's AdvanceDebit report, with the filter the row print hands on).
function AdvanceAndDebitPrint() {
    PrintReport('ViewWOBudgetReport.aspx?FileName=AdvanceDebit&Pending=' + (Field('chkUnbilledOnly').checked ? 'True' : 'False') +
        '&Approve=' + (Field('chkNormalOnly').checked ? 'True' : 'False') + '&Filter=' + WCNumber('hdCriteria') +
        '&ContractorID=' + WCNumber('hdContractor') + '&ProjId=' + WCNumber('hdProjNo') + '&WONo=' + WCNumber('hdWONo') +
        '&Status=' + WCNumber('hdStatus') + '&dtToDate=' + encodeURIComponent(Field('txtToDate').value) +
        '&dtFromDate=' + encodeURIComponent(Field('txtFromDate').value));
    return false;
}

// AdvanceAndDebit.aspx's row Print writes the report's window.open as a page startup script, which a partial postback does
// not bring back: that button posts the whole page.
function AdvFullPostBack(sender, args) {
    var button = args.get_postBackElement();
    if (!button || button.id.indexOf('btnPrintDebit') < 0) return;
    args.set_cancel(true);
    var field = document.createElement('input');
    field.type = 'hidden';
    field.name = button.name;
    field.value = button.value;
    document.forms[0].appendChild(field);
    document.forms[0].submit();
}

window.addEventListener('load', function () {
    if (Field('hdLabourNo') && Field('ddlLabour')) WCBrowseLists();
    if (Field('hdContractor') && Field('ddlWONo')) {
        AdvLists();
        if (window.Sys && Sys.WebForms) {
            Sys.WebForms.PageRequestManager.getInstance().add_endRequest(AdvLists);
            Sys.WebForms.PageRequestManager.getInstance().add_initializeRequest(AdvFullPostBack);
        }
    }
});
