CREATE TABLE SystemSettings (
    MaintenanceMode BIT NOT NULL,
    Secret3 VARCHAR(256) NULL,
    Secret4 VARCHAR(256) NULL
);

INSERT INTO SystemSettings (MaintenanceMode) VALUES (1);
