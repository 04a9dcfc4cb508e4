// The labour pages' pickers: LabourRequisition.aspx and labourrequisitionbrowse.aspx (project, labour category, labour)
// and LabourRateMaster.aspx (labour categories, labours, contractors, commercial units, the labour's unit and the taxes of
// a rate). The lists come from accountslinkages.aspx's list WebMethods and the rate master's own; each choice goes into
// the hidden field the page's code reads. Lists are filled again after every (partial) postback.

function LabourValue(idEnd) { var f = Field(idEnd); return f ? +f.value || 0 : 0; }
function LabourText(list) { return list.selectedIndex > 0 ? list.options[list.selectedIndex].text : ''; }
function LabourList(method, data, done) {
    PageCall('accountslinkages.aspx/' + method, data, function (r) { done(r.Data || []); });
}
function LabourOnLoad(fn) {
    if (window.Sys && Sys.Application) Sys.Application.add_load(fn); else window.addEventListener('load', fn);
}

// LabourRequisition.aspx, labourrequisitionbrowse.aspx: the project gives its library (hdLibNo) and name (hdProjName);
// the library's categories (hdLabourCategory) narrow its labours (hdLabourList, name in hdLabourName).
var LabourProjects = [];
function LabourReqLabours() {
    LabourList('GetLabourListFromLibCat', { Libid: LabourValue('hdLibNo'), catID: LabourValue('hdLabourCategory'), LabourName: '' }, function (rows) {
        FillList('ddlLabour', rows, 'Name', 'Id', 'hdLabourList');
    });
}
function LabourReqCategories() {
    LabourList('GetLabourCategoryListFromLib', { Libid: LabourValue('hdLibNo') }, function (rows) {
        FillList('ddlLabourCategory', rows, 'Category_Name', 'Category_Code', 'hdLabourCategory');
    });
    LabourReqLabours();
}
function LabourReqProject(list) {
    var project = LabourProjects.filter(function (p) { return String(p.Id) === list.value; })[0];
    SetField('hdLibNo', project ? project.Lib_No : 0);
    SetField('hdProjName', LabourText(list));
    SetField('hdLabourCategory', 0);
    SetField('hdLabourList', 0);
    LabourReqCategories();
}
function LabourReqLoad() {
    LabourList('GetProjectList', {}, function (rows) {
        LabourProjects = rows;
        var list = FillList('ddlProject', rows, 'Name', 'Id', 'hdProjNo');
        list.onchange = function () { SetField('hdProjNo', list.value); LabourReqProject(list); };
    });
    LabourReqCategories();
    var category = Field('ddlLabourCategory'), labour = Field('ddlLabour');
    category.onchange = function () { SetField('hdLabourCategory', category.value); SetField('hdLabourList', 0); LabourReqLabours(); };
    labour.onchange = function () { SetField('hdLabourList', labour.value); SetField('hdLabourName', LabourText(labour)); };
}

// LabourRateMaster.aspx: the filter's and the entry form's pickers of the library in hdFilterLibId. A category change
// clears that side's labour, a library change every choice of the library; the drop-downs post back, and the lists are
// filled again from the hidden fields. Opened from RaiseWorkOrder (?LabourCat=&Labour=&Contractor=), the entry form starts
// from the category, labour and contractor it names.
function LabourRateCall(method, data, done) {
    PageCall('LabourRateMaster.aspx/' + method, data, function (r) { if (r.Result === 'Success') done(r.Data); else MsgBox('error', r.ErrorDesc); });
}
function LabourRateLoad() {
    var lib = LabourValue('hdFilterLibId'), query = new URLSearchParams(location.search);
    if (query.get('LabourCat') && LabourValue('hdNewLabourCatId') === 0) {
        SetField('hdNewLabourCatId', query.get('LabourCat'));
        SetField('hdNewLabourListId', query.get('Labour') || 0);
        SetField('hdNewContractorId', query.get('Contractor') || 0);
    }
    LabourList('GetLabourCategoryListFromLib', { Libid: lib }, function (rows) {
        FillList('ddlFilterLabourCat', rows, 'Category_Name', 'Category_Code', 'hdFilterLabourCatId');
        FillList('ddlNewLabourCat', rows, 'Category_Name', 'Category_Code', 'hdNewLabourCatId');
    });
    LabourList('GetLabourListFromLibCat', { Libid: lib, catID: LabourValue('hdFilterLabourCatId'), LabourName: '' }, function (rows) {
        var list = FillList('ddlFilterLabour', rows, 'Name', 'Id', 'hdFilterLabourListId');
        list.addEventListener('change', function () { SetField('hdLabourName', LabourText(list)); });
    });
    LabourList('GetLabourListFromLibCat', { Libid: lib, catID: LabourValue('hdNewLabourCatId'), LabourName: '' }, function (rows) {
        FillList('ddlNewLabour', rows, 'Name', 'Id', 'hdNewLabourListId');
    });
    LabourList('GetContractorListGUIDWISE', {}, function (rows) {
        var list = FillList('ddlFilterContractor', rows, 'Name', 'Id', 'hdFilterContractorId');
        list.addEventListener('change', function () { SetField('hdContractorName', LabourText(list)); });
        FillList('ddlNewContractor', rows, 'Name', 'Id', 'hdNewContractorId');
    });
    LabourRateCall('GetUnitFromLibID', { Libid: lib }, function (rows) { FillList('ddlCommUnit', rows, 'Unit_Name', 'Unit_No', 'hdNewComUnit'); });
    if (LabourValue('hdNewLabourListId') > 0)
        LabourRateCall('GetUnitDetailsLabourwise', { LabourId: LabourValue('hdNewLabourListId') }, function (rows) { if (rows.length) SetField('txtEstUnit', rows[0].Unit_Name); });
    Field('ddlFilterLibNo').addEventListener('change', function () {
        ['hdFilterLabourCatId', 'hdFilterLabourListId', 'hdNewLabourCatId', 'hdNewLabourListId', 'hdNewComUnit'].forEach(function (f) { SetField(f, 0); });
    });
    Field('ddlFilterLabourCat').addEventListener('change', function () { SetField('hdFilterLabourCatId', this.value); SetField('hdFilterLabourListId', 0); });
    Field('ddlNewLabourCat').addEventListener('change', function () { SetField('hdNewLabourCatId', this.value); SetField('hdNewLabourListId', 0); });
    Field('txtRate').onchange = Field('txtMaterialRate').onchange = LabourRateTaxes;
}
// The taxes of rate + material rate under the chosen tax scheme, their heads' names, total tax and net rate.
function LabourRateTaxes() {
    var scheme = LabourValue('ddlTaxScheme'), amount = LabourValue('txtRate') + LabourValue('txtMaterialRate');
    if (scheme === 0) return;
    LabourRateCall('GetTaxDetails', { TaxId: scheme, rate: String(amount) }, function (taxes) {
        var boxes = ['txtET', 'txtStax', 'txtV125', 'txtV4', 'txtOct3', 'txtSRTX', 'txtWCT', 'txtT8'], total = 0;
        for (var i = 0; i < boxes.length; i++) { SetField(boxes[i], taxes[i].toFixed(2)); total += +taxes[i].toFixed(2); }
        SetField('txtTottax', total.toFixed(2));
        SetField('txtNetRate', String(amount + total));
    });
    LabourRateCall('GetTaxHeadDetails', { TaxId: scheme }, function (rows) {
        for (var i = 1; i <= 8; i++) Field('lblhead' + i).textContent = (rows[0] && rows[0]['TaxHeadName' + i]) || 'T' + i;
    });
}

LabourOnLoad(function () {
    if (Field('ddlFilterLabourCat')) LabourRateLoad();
    else if (Field('ddlProject')) LabourReqLoad();
});
