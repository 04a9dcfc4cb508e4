// Enquiries and quotations (EnquiryGeneration, EnquiryBrowse, Quotation, QuotationBrowse, QuotationComparison, QuotationComparisonBrowse):
// the pickers filled from the WebMethods that answer their lists, each choice copied into the hidden field the page's
// code reads; Quotation's line tax (BindTaxDetails); the float and comparison prints.

function EnqInt(idEnd) { return parseInt(FieldValue(idEnd), 10) || 0; }

// The lists of each page: drop-down id -> hidden field, WebMethod, its arguments, text and value columns, and the lists
// that hang on the choice (filled again when it changes).
var EnqLibrary = { hidden: 'hdLibNo', url: '/accountslinkages.aspx/GetLibraryListGUIDWise', text: 'Lib_Name', value: 'Lib_No' };
var EnqProject = { hidden: 'hdProjNo', url: '/accountslinkages.aspx/GetProjectList', text: 'Name', value: 'Id' };
var EnqContractor = { hidden: 'hdFilterContId', url: '/accountslinkages.aspx/GetContractorListGUIDWISE', text: 'Name', value: 'Id' };
var EnqCategory = { hidden: 'hdLabourCategory', url: '/accountslinkages.aspx/GetLabourCategoryListFromLib', args: function () { return { Libid: EnqInt('hdLibNo') }; },
    text: 'Category_Name', value: 'Category_Code' };
var EnqLabour = { hidden: 'hdLabourid', url: '/accountslinkages.aspx/GetLabourListFromLibCat', args: function () { return { Libid: EnqInt('hdLibNo'), catID: EnqInt('hdLabourCategory'), LabourName: '' }; },
    text: 'Name', value: 'Id' };
var EnqEnquiry = { hidden: 'hdEnquiryNo', url: '/EnquiryBrowse.aspx/GetEnquiryNo', args: function () { return { Libid: EnqInt('hdLibNo') }; }, text: 'Enquiry_No', value: 'Enquiry_Id' };
function EnqComparison(hidden) {
    return { hidden: hidden, url: '/QuotationComparison.aspx/GetQuotationNO', args: function () { return { Proj_Id: EnqInt('hdProjNo') }; }, text: 'QuotComp_Id', value: 'QuotComp_Id' };
}
function EnqWith(list, more) { var copy = {}; for (var k in list) copy[k] = list[k]; for (k in more) copy[k] = more[k]; return copy; }

var EnqPages = {
    // The project's library goes with it (hdLibNo); the labour categories are that library's.
    'enquirygeneration.aspx': { ddlProject: EnqWith(EnqProject, { libraryOf: true, then: ['ddlLabourCategory'] }), ddlLabourCategory: EnqCategory },
    'enquirybrowse.aspx': { ddlFilterLibNo: EnqWith(EnqLibrary, { then: ['ddlLabourCategory', 'ddlLabour', 'ddlEnquiryNo'] }), ddlProject: EnqProject,
        ddlFilterContractor: EnqContractor, ddlLabourCategory: EnqWith(EnqCategory, { then: ['ddlLabour'] }), ddlLabour: EnqLabour, ddlEnquiryNo: EnqEnquiry,
        ddlStatus: { hidden: 'hdStatus' }, ddlSearchFor: { hidden: 'hdSearchFor' } },
    // Quotation: the contractors are those the chosen enquiry was floated to.
    'quotation.aspx': { ddlFilterLibNo: EnqWith(EnqLibrary, { then: ['ddlEnquiryNo'] }), ddlEnquiryNo: EnqWith(EnqEnquiry, { then: ['ddlFilterContractor'] }),
        ddlFilterContractor: EnqWith(EnqContractor, { url: '/Quotation.aspx/GetContractorListEnqWISE', args: function () { return { EnquiryId: EnqInt('hdEnquiryNo') }; } }) },
    'quotationbrowse.aspx': { ddlFilterLibNo: EnqWith(EnqLibrary, { then: ['ddlEnquiryNo', 'ddlLabourCat', 'ddlLabour'] }), ddlEnquiryNo: EnqEnquiry, ddlFilterContractor: EnqContractor,
        ddlLabourCat: EnqWith(EnqCategory, { then: ['ddlLabour'] }), ddlLabour: EnqLabour },
    'quotationcomparison.aspx': { ddlFilterLibNo: EnqWith(EnqLibrary, { then: ['ddlEnquiryNo', 'ddlLabourCategory'] }), ddlProject: EnqWith(EnqProject, { then: ['ddlQuotNo'] }),
        ddlEnquiryNo: EnqEnquiry, ddlLabourCategory: EnqCategory, ddlQuotNo: EnqComparison('hdQuotNo') },
    'quotationcomparisonbrowse.aspx': { ddlFilterLibNo: EnqWith(EnqLibrary, { then: ['ddlLabourCategory', 'ddlLabour'] }), ddlProject: EnqWith(EnqProject, { then: ['ddlCompareId'] }),
        ddlFilterContractor: EnqContractor, ddlLabourCategory: EnqWith(EnqCategory, { then: ['ddlLabour'] }), ddlLabour: EnqLabour, ddlCompareId: EnqComparison('hdCompareId') }
};

// Fills one list (a list without a WebMethod keeps its own options) and hands its changes on.
function EnqFill(lists, idEnd) {
    var spec = lists[idEnd], list = document.querySelector('select[id$="' + idEnd + '"]');
    if (!list) return;
    var hidden = Field(spec.hidden);
    if (!list.enqBound) {
        list.enqBound = true;
        list.addEventListener('change', function () {
            hidden.value = list.value;
            if (spec.libraryOf) {
                var row = (list.enqRows || []).filter(function (r) { return String(r[spec.value]) === list.value; })[0];
                Field('hdLibNo').value = row ? row.Lib_No : '0';
            }
            (spec.then || []).forEach(function (next) { Field(lists[next].hidden).value = '0'; EnqFill(lists, next); });
        });
    }
    if (!spec.url) { if (hidden.value) list.value = hidden.value; return; }
    PageCall(spec.url, spec.args ? spec.args() : {}, function (r) {
        list.enqRows = r.Data || [];
        FillList(idEnd, list.enqRows, spec.text, spec.value, spec.hidden);
    });
}

function EnqLoad() {
    var lists = EnqPages[location.pathname.split('/').pop().toLowerCase()];
    for (var idEnd in lists || {}) EnqFill(lists, idEnd);
    BindTaxDetails();
}
if (window.Sys && Sys.Application) Sys.Application.add_load(EnqLoad); else window.addEventListener('load', EnqLoad);

// BindTaxDetails(): Quotation.aspx's line tax. The chosen tax scheme's rates on the line's amount (qty x rate - discount),
// as LabourRateMaster's GetTaxDetails gives them head by head, summed into hdTotalTax, which the save reads.
function BindTaxDetails() {
    var schemes = document.querySelectorAll('select[id*="ddlTaxScheme"]');
    for (var i = 0; i < schemes.length; i++) EnqTaxLine(schemes[i]);
}
function EnqTaxLine(scheme) {
    var field = function (id) { return document.getElementById(scheme.id.replace('ddlTaxScheme', id)); };
    var compute = function () {
        var amount = (parseFloat(field('txtQty').value) || 0) * (parseFloat(field('txtrate').value) || 0) - (parseFloat(field('txtDisc').value) || 0);
        if (scheme.value === '0') { field('hdTotalTax').value = '0'; return; }
        PageCall('/LabourRateMaster.aspx/GetTaxDetails', { TaxId: parseInt(scheme.value, 10), rate: String(amount) }, function (r) {
            field('hdTotalTax').value = (r.Data || []).reduce(function (sum, tax) { return sum + tax; }, 0).toFixed(3);
        });
    };
    [scheme, field('txtQty'), field('txtrate'), field('txtDisc')].forEach(function (input) {
        if (input && !input.enqTax) { input.enqTax = true; input.addEventListener('change', compute); }
    });
    compute();
}

// EnqPrint(query): the page's printAll gives the report server's address (IsExeceedReportLimit true), or Code 0 for the
// viewer that takes the same query.
function EnqPrint(query) {
    PageMethods.printAll(query, function (r) {
        var res = JSON.parse(r);
        if (res.Code == '1') PrintReport(res.Data); else PrintReport('ViewWOBudgetReport.aspx?' + encodeURI(query));
    });
    return false;
}
// EnquiryBrowse's float popup: the enquiry sent to the ticked contractors.
function EnquiryFloatPrint() {
    var ids = [], ticks = document.querySelectorAll('input[type=checkbox][id*="chkListContractor"]:checked');
    for (var i = 0; i < ticks.length; i++) ids.push(document.getElementById(ticks[i].id.replace('chkListContractor', 'lblContractorNo')).textContent.trim());
    return EnqPrint('FileName=EnquiryFloat&EnquiryId=' + Field('hdfilterEnquiryId').textContent.trim() + '&ContractorIds=' + ids.join(',') + '&GUID=' + FieldValue('hdGuid'));
}
// QuotationComparison: the saved comparison (hdQuotNo).
function QuotationComparisonPrint() {
    return EnqPrint('FileName=QuotationComparison&QuotationCompareId=' + FieldValue('hdQuotNo') + '&GUID=' + FieldValue('hdGuid'));
}
// QuotationComparisonBrowse: the chosen comparison (hdCompareId).
function QuotationComparisonBrowsePrint() {
    return EnqPrint('FileName=QuotationComparison&QuotationCompareId=' + FieldValue('hdCompareId') + '&GUID=' + FieldValue('hdGuid'));
}
