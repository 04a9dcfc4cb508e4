// The client functions the pages' code emits (MsgBox, swal, SetChosen) in their plainest form, the browser details
// the login page posts (hdAuthKey, hdOS) and the module menu of MainMaster (Default.aspx's LoadModuleWiseMenu).

// MsgBox('error'|'success'|..., text): the message in a plain alert.
function MsgBox(type, text) {
    alert(text);
}

// swal({title, text, type|icon}): the same, with the title.
function swal(options) {
    alert((options.title ? options.title + ': ' : '') + options.text);
}

// SetChosen(): drop-down lists stay the browser's own.
function SetChosen() {
}

// A browser fingerprint: a hash of what the browser tells about itself.
function BrowserFingerPrint() {
    var text = [navigator.userAgent, navigator.language, screen.width + 'x' + screen.height, new Date().getTimezoneOffset()].join('|');
    var hash = 0;
    for (var i = 0; i < text.length; i++) hash = (hash * 31 + text.charCodeAt(i)) | 0;
    return (hash >>> 0).toString(16);
}

function SetValue(id, value) {
    var field = document.querySelector('[id$="' + id + '"]');
    if (field && !field.value) field.value = value;
}

// The module's menu entries the user has rights on, as links in the element "menu".
function LoadMenu() {
    var menu = document.getElementById('menu');
    if (!menu) return;
    var request = new XMLHttpRequest();
    request.open('POST', '/Default.aspx/LoadModuleWiseMenu');
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        if (request.status !== 200) return;
        var rows = JSON.parse(JSON.parse(request.responseText).d || '[]');
        for (var i = 0; i < rows.length; i++) {
            var link = document.createElement('a');
            link.href = rows[i].Menu_Url || '#';
            link.textContent = rows[i].Menu_Name;
            var item = document.createElement('li');
            item.appendChild(link);
            menu.appendChild(item);
        }
        var count = document.querySelector('[id$="hdfMenuCount"]');
        if (count) count.value = rows.length;
    };
    request.send('{}');
}

window.addEventListener('load', function () {
    SetValue('hdAuthKey', BrowserFingerPrint());
    SetValue('hdOS', navigator.platform);
    LoadMenu();
});

// labour_master.aspx: SetMode() after opening or saving a record, SetCancel() after cancelling an edit. The page
// keeps its mode on the server (which panel is visible), so nothing is left to do in the browser.
function SetMode() {
}
function SetCancel() {
}

// popUpdivcss(): EnquiryBrowse's float popup is shown by its ModalPopupExtender; nothing more to style.
function popUpdivcss() {
}

// contractormerge.aspx: lists the contractors (Contractor.aspx BindContractor) and merges the chosen pair (MergeContractorDetails).
function MergeContractor() {
    var from = document.querySelector('select[id$="ddlContractorTobeMerge"]').value, into = document.querySelector('select[id$="ddlContractorMergeInto"]').value;
    var request = new XMLHttpRequest();
    request.open('POST', 'contractormerge.aspx/MergeContractorDetails');
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () { var r = JSON.parse(JSON.parse(request.responseText).d); swal({ title: '', text: r.Message, icon: r.IsSuccess ? 'success' : 'error' }); };
    request.send(JSON.stringify({ objectMerge: { intContractorTobeMerge: parseInt(from, 10), intContractorMergeInto: parseInt(into, 10), strHostName: '' } }));
    return false;
}
window.addEventListener('load', function () {
    var lists = document.querySelectorAll('select[id$="ddlContractorTobeMerge"], select[id$="ddlContractorMergeInto"]');
    if (lists.length === 0) return;
    var request = new XMLHttpRequest();
    request.open('POST', 'Contractor.aspx/BindContractor');
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        JSON.parse(request.responseText).d.forEach(function (c) { lists.forEach(function (l) { l.add(new Option(c.Contnm, c.Contno)); }); });
    };
    request.send('{}');
});

// DocumentUpload.ascx: the download link's click goes on to its postback.
function ReturnDocuments() { return true; }

// BindTaxDetails(): Quotation.aspx's tax drop-downs are bound by the server; nothing more to do in the browser.
function BindTaxDetails() {
}

// LabourRateMaster.aspx: a drop-down's choice copied into the hidden field (id ending in idEnd) the page's code reads.
function CopyTo(idEnd, value) {
    var field = document.querySelector('[id$="' + idEnd + '"]');
    if (field) field.value = value;
}

// PrintReport(url): the report in a new window.
function PrintReport(url) {
    window.open(url, '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');
}

// ExportExcelCodeBehind(response): opens each workbook the export wrote, or shows why there is none.
function ExportExcelCodeBehind(response) {
    if (!response.IsSuccess) { swal({ title: 'Excel', text: response.ClientMessage || 'No Record', type: 'error' }); return; }
    for (var i = 0; i < response.ExportExcelFileList.length; i++) window.open(response.ExportExcelFileList[i].FileNmae);
}

// Confirm(text): asks, and posts the answer as the form field confirm_value ("Yes"/"No") the page's delete handlers read.
function Confirm(text) {
    var form = document.forms[0];
    var field = form.elements['confirm_value'];
    if (!field) {
        field = document.createElement('input');
        field.type = 'hidden';
        field.name = 'confirm_value';
        form.appendChild(field);
    }
    field.value = confirm(text) ? 'Yes' : 'No';
}

// WorkCompletionBrowse.aspx: the filter as the page's hidden fields and boxes hold it.
function WCBrowseValue(idEnd) {
    var field = document.querySelector('[id$="' + idEnd + '"]');
    return field ? field.value : '';
}
function WCBrowseStatus() {
    var checked = document.querySelector('[id*="rdbtnStatuslst"]:checked');
    return checked ? checked.value : '2';
}
function WCBrowseIsoDate(text) {
    var p = text.split('/');
    return p.length == 3 ? p[2] + '-' + p[1] + '-' + p[0] : text;
}
// WCBrowsePrint(): the "WC Browse" report of the filter (printAll gives the report server's address, or 0 for the viewer).
function WCBrowsePrint() {
    var query = 'FileName=WC Browse&Projectno=' + WCBrowseValue('hdProjNo') + '&LabourNo=' + WCBrowseValue('hdLabourNo') +
        '&WONO=' + WCBrowseValue('hdWONo') + '&ExecutedBy=' + WCBrowseValue('hdExeBy') + '&ContractorNo=' + WCBrowseValue('hdContractorId') +
        '&WORevNo=' + WCBrowseValue('hdWORevision') + '&FromDate=' + WCBrowseIsoDate(WCBrowseValue('txtFromDate')) +
        '&ToDate=' + WCBrowseIsoDate(WCBrowseValue('txtToDate')) + '&Billed=' + (WCBrowseStatus() == '1') + '&UnBilled=' + (WCBrowseStatus() == '0');
    PageMethods.printAll(query, function (r) {
        var res = JSON.parse(r);
        if (res.Code == '1') PrintReport(res.Data); else PrintReport('viewotherreports.aspx?' + encodeURI(query));
    });
    return false;
}
// WCBrowseExcel(): the workbook of the filter.
function WCBrowseExcel() {
    PageMethods.Excel(WCBrowseValue('hdProjNo'), WCBrowseValue('hdContractorId'), WCBrowseValue('hdLabourNo'), WCBrowseValue('hdWONo'),
        WCBrowseValue('hdWORevision'), WCBrowseIsoDate(WCBrowseValue('txtFromDate')), WCBrowseIsoDate(WCBrowseValue('txtToDate')), '',
        WCBrowseValue('hdExeBy'), WCBrowseStatus(), '0', '', function (r) { ExportExcelCodeBehind(JSON.parse(r)); });
    return false;
}

// Payment-schedule templates (getTemplateDetails.aspx): the add/edit form with one row per stage, filled from the
// getTemplateDetails page method and saved stage by stage through SubmitTemplate.
function PSTemplateCall(method, data, done) {
    var request = new XMLHttpRequest();
    request.open('POST', 'getTemplateDetails.aspx/' + method);
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        var reply = JSON.parse(JSON.parse(request.responseText).d);
        if (reply.Result !== 'Success') { MsgBox('error', reply.ErrorDesc); return; }
        done(reply.Data);
    };
    request.send(JSON.stringify(data));
}
function PSTemplateField(id) { return document.querySelector('[id$="' + id + '"]'); }
function PSTemplateAddRow(detId, desc, percent) {
    var row = document.getElementById('tblTemplateDetail').insertRow(-1);
    row.setAttribute('data-detid', detId);
    row.insertCell(0).innerHTML = '<input type="text" />';
    row.insertCell(1).innerHTML = '<input type="text" />';
    row.cells[0].firstChild.value = desc;
    row.cells[1].firstChild.value = percent;
}
function PSTemplateEdit(id, name) {
    PSTemplateField('hdTemplateID').value = id;
    PSTemplateField('hdMode').value = id ? 'Edit' : 'Add';
    PSTemplateField('txtTemplatenm').value = name.trim();
    PSTemplateField('divTemplateAdd').style.display = '';
    if (!id) { PSTemplateAddRow(0, '', ''); return; }
    PSTemplateCall('getTemplateDetails', { templateId: id }, function (rows) {
        for (var i = 0; i < rows.length; i++) PSTemplateAddRow(rows[i].T_DETID, rows[i].PS_Desc, rows[i].PS_Percent);
    });
}
function PSTemplateSave() {
    var rows = document.getElementById('tblTemplateDetail').rows, i = 1;
    var next = function () {
        if (i >= rows.length) { MsgBox('success', 'Record Saved Successfully!!!'); location.reload(); return; }
        var row = rows[i++];
        PSTemplateCall('SubmitTemplate', { templateId: PSTemplateField('hdTemplateID').value || 0, TemplateName: PSTemplateField('txtTemplatenm').value,
            Detid: row.getAttribute('data-detid'), Desription: row.cells[0].firstChild.value, percentage: row.cells[1].firstChild.value || 0 }, function (data) {
            var ids = data.split('#');
            PSTemplateField('hdTemplateID').value = ids[0];
            row.setAttribute('data-detid', ids[1]);
            next();
        });
    };
    next();
}
