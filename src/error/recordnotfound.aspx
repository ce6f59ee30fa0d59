<%@ Page EnableSessionState="true" Language="VB" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head>
    <title>Record Not Found</title>
</head>
<body>
    <p>The record was not found.</p>
    <p><%: Session("FunctionCall") %></p>
</body>
</html>
