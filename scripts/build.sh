#!/bin/bash
# Builds the libraries, BudgetService, the stand-ins, the web application (into Web/bin) and the tests.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build App.sln -nologo -v q -clp:ErrorsOnly
