// Stands in for the moment.js library: moment(date) with format() and fromNow(), in the browser's own wording.
// Dates may come as ASP.NET JSON dates ("/Date(ms)/").
function moment(value) {
    var match = /\/Date\((-?\d+)/.exec(value || '');
    var date = match ? new Date(Number(match[1])) : (value ? new Date(value) : new Date());
    return {
        format: function () { return date.toLocaleString(); },
        fromNow: function () { return date.toLocaleString(); }
    };
}
