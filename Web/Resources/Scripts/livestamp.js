// Stands in for the Livestamp.js plugin (self-updating relative times): times are written once, by moment.js.
