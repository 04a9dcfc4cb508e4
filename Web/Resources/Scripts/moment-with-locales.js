// Stands in for moment.js with its locales: moment.js here already speaks the browser's own language.
