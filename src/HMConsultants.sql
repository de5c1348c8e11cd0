-- The table of the Consultants screen.
CREATE TABLE IF NOT EXISTS HMConsultants (
    consid INT NOT NULL PRIMARY KEY,
    consname VARCHAR(50),
    consdesc VARCHAR(50),
    conscode VARCHAR(20),
    iscancel INT
);
