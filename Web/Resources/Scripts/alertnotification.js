// Stands in for the suite theme's alert script: lists the user's pop-up alerts from Notifcationservice.asmx in
// the Notify box (ulNotifyAlerts); clicking an unread one marks it read, "Mark all read" marks them all.
function NotificationCall(method, data, done) {
    var request = new XMLHttpRequest();
    request.open('POST', '/Notifcationservice.asmx/' + method);
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () { if (request.status === 200) done(JSON.parse(request.responseText).d); };
    request.send(JSON.stringify(data));
}

function LoadAlerts(pageIndex) {
    var list = document.getElementById('ulNotifyAlerts');
    if (!list) return;
    NotificationCall('GetAlerts', { pageIndex: String(pageIndex) }, function (alerts) {
        list.innerHTML = '';
        alerts.forEach(function (alert) {
            var item = document.createElement('li');
            item.textContent = alert.Alert_Message + ' (' + moment(alert.Alert_Date).fromNow() + ')';
            if (!alert.Is_Read) {
                item.style.fontWeight = 'bold';
                item.onclick = function () {
                    NotificationCall('MarkRead_Notification', { Alert_Log_Id: String(alert.Alert_Log_Id) }, function () { item.style.fontWeight = ''; });
                };
            }
            list.appendChild(item);
        });
    });
}

function MarkAllAlertsRead() {
    NotificationCall('AllMarkRead_Notification', { Alert_Log_Id: '0' }, function () { LoadAlerts(1); });
}

window.addEventListener('load', function () { LoadAlerts(1); });
