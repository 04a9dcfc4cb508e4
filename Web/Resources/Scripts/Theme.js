// Stands in for the suite theme's script (served from the admin module's Resources): while a form posts back,
// MainMaster's wait panel (divwaitInProgress) is shown, and hidden again when a partial postback ends.
window.addEventListener('load', function () {
    var wait = document.querySelector('[id$="divwaitInProgress"]');
    if (!wait) return;
    for (var i = 0; i < document.forms.length; i++) {
        document.forms[i].addEventListener('submit', function () { wait.style.display = 'block'; });
    }
    if (window.Sys && Sys.WebForms) Sys.WebForms.PageRequestManager.getInstance().add_endRequest(function () { wait.style.display = 'none'; });
});
