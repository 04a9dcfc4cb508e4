// Contractor.aspx: the page's client part, calling its WebMethods (through site.js's PageCall).

function ContRowField(row, nameEnd) { return row.querySelector('[name$="$' + nameEnd + '"]'); }

// The accounts grid: each company row lists the accounts of the account group chosen in it (GetAccounts), the row's own
// account chosen. Run on load and after each refresh of the grid's UpdatePanel.
function ContAccountLists() {
    var rows = document.querySelectorAll('[id*="gvAccountLink"] tr');
    for (var i = 0; i < rows.length; i++) {
        var list = rows[i].querySelector('select.contAccountList'), group = ContRowField(rows[i], 'ddlGroupName');
        var company = rows[i].querySelector('[id*="lblCompanyID"]'), account = rows[i].querySelector('[id*="lblAccount_"]');
        if (!list || !group || !company) continue;
        list.options.length = 0;
        if (group.value == '0') continue;
        (function (list, selected) {
            PageCall('Contractor.aspx/GetAccounts', { groupNo: parseInt(group.value, 10), companyId: parseInt(company.textContent, 10) }, function (accounts) {
                for (var j = 0; j < accounts.length; j++) list.options.add(new Option(accounts[j].Name, accounts[j].Id, false, accounts[j].Name == selected));
            });
        })(list, account ? account.textContent : '');
    }
}

// The PAN check: another contractor with the PAN typed (GetContPAN) is named.
function ContCheckPAN(box) {
    PageCall('Contractor.aspx/GetContPAN', { PAN: box.value, ContractorNo: Field('hdContractorNo').value }, function (rows) {
        if (rows.length > 0) MsgBox('error', 'PAN ' + box.value + ' is already given to ' + rows.map(function (r) { return r.contnm; }).join(', '));
    });
}

// The GST numbers: the GST pop-up's ticked states sent through InsertUpdate for the opened contractor. In a row, the state's
// box opens its Registered box, and Registered opens the GST number, date and Composite.
function ContGstRows() { return document.querySelectorAll('[id*="gvGstRegister"] tr'); }
function ContGstShow() {
    var model = Field('GSTModel'), button = document.getElementById('btnGstNumbers');
    if (button) button.style.display = model && model.style.display == 'block' ? '' : 'none';
    var rows = ContGstRows();
    for (var i = 0; i < rows.length; i++) {
        var cb = ContRowField(rows[i], 'cb'), registered = ContRowField(rows[i], 'cbRegistered');
        if (!cb || !registered) continue;
        (function (row, cb, registered) {
            cb.addEventListener('change', function () { registered.disabled = !cb.checked; });
            registered.addEventListener('change', function () {
                ['txtRegisterNo', 'txtRegisterDate', 'cbComposite'].forEach(function (n) { ContRowField(row, n).disabled = !registered.checked; });
            });
        })(rows[i], cb, registered);
    }
}
function ContIsoDate(text) {
    var p = /^(\d{1,2})\/(\d{1,2})\/(\d{4})/.exec(text.trim());
    return p ? p[3] + '-' + ('0' + p[2]).slice(-2) + '-' + ('0' + p[1]).slice(-2) + 'T00:00:00' : undefined;
}
function ContGstSave() {
    var rows = ContGstRows(), list = [];
    for (var i = 0; i < rows.length; i++) {
        var cb = ContRowField(rows[i], 'cb');
        if (!cb || !cb.checked) continue;
        list.push({ Ref_Type: 2, State_Id: parseInt(ContRowField(rows[i], 'hdfState_Id').value, 10),
            Registered: ContRowField(rows[i], 'cbRegistered').checked ? 1 : 0, Composit: ContRowField(rows[i], 'cbComposite').checked ? 1 : 0,
            Reg_No: ContRowField(rows[i], 'txtRegisterNo').value.trim().toUpperCase(), Reg_date: ContIsoDate(ContRowField(rows[i], 'txtRegisterDate').value),
            Remark: ContRowField(rows[i], 'txtRemark').value, Status: 1, Address: ContRowField(rows[i], 'txtAddress').value });
    }
    var contractor = Field('ddlSearchDropDown').value;
    PageCall('Contractor.aspx/InsertUpdate', { objGst: { Ref_Id: parseInt(contractor, 10), User_Name: '', lstGstDtl: list } }, function (r) {
        if (r.Result == 'Success') MsgBox('success', 'GST numbers saved'); else MsgBox('error', r.ErrorDesc);
    });
    return false;
}

// The mandatory-field set-up: the module's pages (GetPageList), a page's controls with their mandatory flags
// (GetControlsList), the flags saved for the organisation (SaveControls).
function ContMandatoryShow() {
    document.getElementById('divMandatory').style.display = '';
    PageCall('Contractor.aspx/GetPageList', {}, function (pages) { FillList('ddlMandatoryPage', pages, 'Page_Name', 'Page_Id'); });
}
function ContMandatoryControls() {
    var table = document.getElementById('tblMandatory');
    table.innerHTML = '';
    PageCall('Contractor.aspx/GetControlsList', { PageNo: document.getElementById('ddlMandatoryPage').value }, function (controls) {
        for (var i = 0; i < controls.length; i++) {
            var row = table.insertRow(-1), box = document.createElement('input');
            box.type = 'checkbox';
            box.checked = controls[i].IsMandatory == 1;
            box.setAttribute('data-cid', controls[i].CId);
            row.insertCell(0).appendChild(box);
            row.insertCell(1).textContent = controls[i].Control_Label + ' (' + controls[i].Control_Name + ')';
        }
    });
}
function ContMandatorySave() {
    var boxes = document.querySelectorAll('#tblMandatory input[data-cid]'), controls = [];
    for (var i = 0; i < boxes.length; i++) controls.push({ CId: parseInt(boxes[i].getAttribute('data-cid'), 10), IsMandatory: boxes[i].checked });
    PageCall('Contractor.aspx/SaveControls', { objControls: { PageControls: controls } }, function (saved) {
        if (saved) MsgBox('success', 'Mandatory fields saved'); else MsgBox('error', 'Nothing changed');
    });
}

window.addEventListener('load', function () {
    ContAccountLists();
    ContGstShow();
    if (typeof Sys !== 'undefined' && Sys.WebForms) Sys.WebForms.PageRequestManager.getInstance().add_endRequest(function () { ContAccountLists(); ContGstShow(); });
});
